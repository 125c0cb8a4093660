' Stand-in for the date-picker library DateTimePickerControl, which can't be had here: the
' framework's own DateTimePicker under that name.
Namespace DateTimePickerControl

    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker
    End Class

    Public Enum DateTimePickerFormat
        [Short] = System.Windows.Forms.DateTimePickerFormat.Short
    End Enum

End Namespace
