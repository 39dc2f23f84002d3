''' <summary>
''' Created by Cls_BaseLoaders; no member of it is called.
''' </summary>
Public Class Cls_Messages
End Class
