' Holds settings shared across the whole program as module fields, plus a ListItem type that pairs
' display text with an integer and shows only the text in list controls.
Option Strict On
Option Explicit On
Module Modu
    Public AppPath As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Module fields initialize in textual order, so this copies the already-set application
    ''' folder.
    ''' </summary>
    Public RecPath As String = AppPath
    Public RecCut As Byte = 5
    Public XlPath As String
    Public SearchMess As Boolean = True
    Public Auto As Boolean
    Public DefoStart As Integer = 800
    Public DefoLength As Integer = 450
End Module

Public Class ListItem
    Public List As String
    Public ItemData As Integer
    Public Overrides Function ToString() As String
        Return List
    End Function

    Public Sub New(ByVal AddList As String, ByVal AddItemData As Integer)
        List = AddList
        ItemData = AddItemData
    End Sub
End Class
