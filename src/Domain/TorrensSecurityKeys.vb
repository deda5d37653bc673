' Defines the permission key strings checked for access and for editing settings, certificates,
' certificate designs and memorials, grouped as plain string constants.
Namespace Domain

''' <summary>
''' Const values are compiled into the code that uses them, so changing one requires rebuilding the
''' dependent code.
''' </summary>
Public Class TorrensSecurityKeys

    'auto torrens
    Public Const Access As String = "at_access"
    Public Const EditSettings As String = "at_edit_settings"

    'torrens security keys
    Public Const AddCertificate As String = "at_add_torrens"
    Public Const EditCertificate As String = "at_edit_torrens"
    Public Const EditCertificateDesign As String = "at_torrens_designer"
    Public Const DeleteCertificate As String = "at_delete_torrens"

    'doc references
    Public Const AddMemorial As String = "at_add_memorial"
    Public Const EditMemorial As String = "at_edit_memorial"
    Public Const DeleteMemorial As String = "at_delete_memorial"


End Class

End Namespace
