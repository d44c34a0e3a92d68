''' <summary>
''' Stand-in for Application.RemoveMessageFilter as the framework does it while a message is being
''' filtered. Mono's Application.FilterMessage walks its filter list by index, so a filter removed
''' during that walk (a form that a key passed on by its filter closes and disposes) makes the next
''' filter miss that key; the framework walks a copy of the list. Here the filter leaves the list
''' when the message loop is next idle, after the message has been filtered.
''' Compiled into AControlsNet, used by A_FkeysControl.
''' </summary>
Friend Module MessageFilters
    Public Sub RemoveMessageFilter(filter As IMessageFilter)
        Dim remove As EventHandler = Nothing
        remove = Sub(sender, e)
                     RemoveHandler Application.Idle, remove
                     Application.RemoveMessageFilter(filter)
                 End Sub
        AddHandler Application.Idle, remove
    End Sub
End Module
