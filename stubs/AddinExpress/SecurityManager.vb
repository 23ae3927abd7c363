' Stand-in for Add-in Express (commercial, not to be had here): its Outlook security manager.

Namespace AddinExpress.Outlook

    ''' <summary>Turns Outlook's object model security prompts off while set; the host has none.</summary>
    Public Class SecurityManager
        Public Property DisableOOMWarnings As Boolean
    End Class

End Namespace
