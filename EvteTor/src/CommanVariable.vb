Module CommanVariable
    ' True when the last connection attempt failed.
    Public dbConChk As Boolean
    ' True while the keypad is open, so a field opens it only once.
    Public kepadon As Boolean
    ' What the keypad's OK handed back; empty after Cancel.
    Public keyPadText As String = ""
End Module
