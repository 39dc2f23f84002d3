' Keeps scanned images with captions in an ordered collection. GetIndex finds an item's position
' by reference, returning -1 when it is absent.
Imports System.Drawing

Public Class ScanedImages
    Inherits System.Collections.ObjectModel.Collection(Of SingleScanImage)

    Public Function GetIndex(ByVal Item As SingleScanImage) As Integer
        Return IndexOf(Item)
    End Function
End Class

Public Class SingleScanImage
    Public Image As Image
    Public Caption As String
    Public Sub New()

    End Sub
    Public Sub New(ByVal Image As Image, ByVal Caption As String)
        Me.Image = Image
        Me.Caption = Caption
    End Sub
End Class
