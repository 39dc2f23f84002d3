''' <summary>
''' Holds display text with an optional Value and Tag. ToString returns Text, so the item shows as
''' its text. The three-argument constructor takes Tag before Value.
''' </summary>
Public Class ListItem
    Public Text As String = ""
    Public Value As Object
    Public Tag As Object
    Public Sub New()

    End Sub
    Public Sub New(ByVal Text As String)
        Me.Text = Text
    End Sub
    Public Sub New(ByVal Text As String, ByVal Value As Object)
        Me.Text = Text
        Me.Value = Value
    End Sub
    Public Sub New(ByVal Text As String, ByVal Tag As Object, ByVal Value As Object)
        Me.Text = Text
        Me.Value = Value
        Me.Tag = Tag
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Text
    End Function
End Class
