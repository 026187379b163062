' Stand-in for the Win32 function LockWindowUpdate (user32), which does not exist here. It only
' holds back redrawing of a window, so doing nothing is enough.
Module modLockWindowUpdate

    Public Function LockWindowUpdate(ByVal hwndLock As Long) As Long
        Return 1
    End Function

End Module
