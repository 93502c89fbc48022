' Shared UI helpers of the Simulation Scheduler window; the toolbox imports it.
Public NotInheritable Class frmRunSchedulerUITools
End Class
