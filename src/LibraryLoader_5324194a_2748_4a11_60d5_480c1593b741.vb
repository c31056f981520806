' Guards a one-time load: the first LoadLibraries call sets a module flag, and any later call
' returns at once.
Option Explicit On
Option Strict Off

Public Module LibraryLoader_5324194a_2748_4a11_60d5_480c1593b741

    Private m_Loaded As Boolean = False
    Public Sub LoadLibraries()
        If m_Loaded Then Exit Sub
        m_Loaded = True

    End Sub
End Module
