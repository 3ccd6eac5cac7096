' Stand-in for the third-party Fusionbird.FusionToolkit track bar, which no package registry serves.
' Written from the program's callers (ctlSizeAnsi, ctlSizeText, ctlCharMapNav): a plain Windows
' Forms TrackBar, which moves, keeps Minimum, Maximum and Value, and raises Scroll.

Namespace Fusionbird.FusionToolkit.FusionTrackBar

    Public Class FusionTrackBar
        Inherits System.Windows.Forms.TrackBar
    End Class

End Namespace
