' Abstract base for toolbox items: derived classes set a stored control that three accessors
' return, and can pass child controls to listeners through the interface's launch event.
Imports System.Windows.Forms

''' <summary>
''' so far this class provides nothing for the framework...
''' </summary>

Public MustInherit Class Base
    Implements Interfaces.IToolBoxItem

    Protected UserControlForm As Control = Nothing
    Protected UserControl As Control = Nothing
    Private Event Launch2ndPart As Interfaces.IToolBoxItem.LaunchChildCtrlsEventHandler Implements Interfaces.IToolBoxItem.LaunchChildCtrls
    ''' <summary>
    ''' Derived classes call this to raise the interface event with their controls; if no handler is
    ''' attached, RaiseEvent does nothing.
    ''' </summary>
    Protected Sub LaunchingChildCtrls(ByVal ctrls() As Control)
        RaiseEvent Launch2ndPart(ctrls)
    End Sub
    Public Function GetFrm() As Control
        Return UserControlForm
    End Function
    Public Function Frm() As Control Implements Interfaces.IToolBoxItem.Frm
        Return UserControlForm
    End Function
    Public Function ContainerCtrl() As Control
        Return UserControlForm
    End Function

End Class
