''' <summary>
''' Profile options; login sets the storage-card choice and skins the buttons. No screen opens it.
''' </summary>
Public Class MyProfile

End Class
