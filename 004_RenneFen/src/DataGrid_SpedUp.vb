' Subclasses DataGrid so that it creates no UI Automation peer for itself.
Imports System.Windows.Automation.Peers
Imports System.Windows.Controls


Public Class DataGrid_SpedUp
   Inherits DataGrid

   Protected Overrides Function OnCreateAutomationPeer() As AutomationPeer
      Return Nothing
   End Function

End Class
