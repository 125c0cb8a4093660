' Holds named strings tagged with a language and looks one up by name for the currently selected
' language. Names are stored upper-cased, and both lookups ignore case, return the first match in
' insertion order, and return an empty string when the current language has none.
Option Strict On
Option Explicit On

Public Class MultiLang

    Private Class Entry
        Public Name As String
        Public Value As String
        Public Lang As Languages
    End Class


    Public Enum Languages
        English = 0
        Greek = 1
    End Enum

    Private meLang As Languages = Languages.English
    Public Property Language() As Languages
        Get
            Language = meLang
        End Get
        Set(ByVal Value As Languages)
            meLang = Value
        End Set
    End Property

    Private maStrings As New ArrayList

    ''' <summary>
    ''' Entries are only appended, never replaced, so a second AddString with the same name and
    ''' language is shadowed by the first.
    ''' </summary>
    Public Sub AddString(ByVal name As String, ByVal value As String, ByVal lang As Languages)
        Dim oEntry As New Entry
        oEntry.Name = UCase(name)
        oEntry.Value = value
        oEntry.Lang = lang

        maStrings.Add(oEntry)
    End Sub

    Public Function Read1(ByVal name As String) As String
        Dim colStrings As IEnumerator = maStrings.GetEnumerator
        Dim oEntry As Entry, sRet As String
        sRet = ""

        Do While colStrings.MoveNext
            oEntry = CType(colStrings.Current, Entry)
            If LCase(oEntry.Name) = LCase(name) And oEntry.Lang = meLang Then
                sRet = oEntry.Value
                Exit Do
            End If
        Loop

        Read1 = sRet
    End Function

    Public Function Read(ByVal name As String) As String
        Dim iIndex As Integer, oEntry As Entry

        name = UCase(name)
        For iIndex = 0 To maStrings.Count - 1
            oEntry = CType(maStrings.Item(iIndex), Entry)
            ' Stored names are already upper-case, so this matches the same entries as Read1's
            ' lower-case comparison.
            If UCase(oEntry.Name) = name And oEntry.Lang = meLang Then
                Return oEntry.Value
            End If
        Next iIndex

        Return ""
    End Function

    Public Sub New()
        MyBase.New()
        meLang = Languages.English
    End Sub
End Class
