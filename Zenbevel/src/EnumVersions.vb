''' <summary>
''' The editions of the program as the decrypted "Version" setting holds them ("1" is the personal
''' edition, "2" the professional one; any other value the enterprise edition). Lite and Basic
''' editions have no replication (frmAutoBackup locks the replication interval at 0 for them).
''' </summary>
Public Enum EnumVersions
    Lite = 1
    Basic = 2
End Enum
