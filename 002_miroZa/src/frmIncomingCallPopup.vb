''' <summary>
''' Friend access limits use to this assembly; this declaration adds no members.
''' </summary>
Friend Class frmIncomingCallPopup

End Class
