Imports Galnelia.ControlsNet

Partial Public Class frmPRINCIPAL
  Inherits System.Windows.Forms.Form


End Class
