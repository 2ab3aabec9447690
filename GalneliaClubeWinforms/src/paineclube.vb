' Declares the class paineclube, which holds no members or behaviour.
Imports Galnelia.ControlsNet

Public Class paineclube

End Class
