Namespace Folder_Locker
''' <summary>
''' Declares the form type within the Folder_Locker namespace, with no members declared here.
''' </summary>
Public Class Form2
End Class
End Namespace
