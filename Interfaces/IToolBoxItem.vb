' A control hosted by the toolbox, which may ask it to show child controls.
Public Interface IToolBoxItem
    Event LaunchChildCtrls(ByVal ctrls() As Control)
    Function Frm() As Control
End Interface
