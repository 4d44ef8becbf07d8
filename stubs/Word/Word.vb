' Stand-in for Microsoft Word's automation library (Microsoft.Office.Interop.Word), which this
' machine does not have: only the members that M7_Orthogr calls. It keeps a list of open
' documents; CheckSpelling and Save leave the file as it is, Close and Quit end the documents.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum

    Public MustInherit Class Application
        Public ReadOnly Property Documents As New Documents
        Public Property Visible As Boolean
        Public Property WindowState As WdWindowState

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Liste(Documents.Count - 1)
            End Get
        End Property

        Public Sub Quit()
            Documents.Liste.Clear()
        End Sub
    End Class

    <ProgId("Word.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Documents
        Friend ReadOnly Liste As New Collections.Generic.List(Of Document)

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Public Function Open(ByVal FileName As Object) As Document
            If Not IO.File.Exists(CStr(FileName)) Then Throw New IO.FileNotFoundException(CStr(FileName))
            Dim Doc As New Document(Me)
            Liste.Add(Doc)
            Return Doc
        End Function
    End Class

    Public Class Document
        Private ReadOnly Parent As Documents

        Friend Sub New(ByVal Parent As Documents)
            Me.Parent = Parent
        End Sub

        Public Sub CheckSpelling()
        End Sub

        Public Sub Save()
        End Sub

        Public Sub Close()
            Parent.Liste.Remove(Me)
        End Sub
    End Class

End Namespace
