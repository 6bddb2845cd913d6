' Holds module-wide settings: a shared image cache and a compatibility flag.
Namespace PDA.Drawing
Module SharedGraphics

#Region "Properties"

    Public ImageCache As New System.Collections.Specialized.ListDictionary
    Public GDICompatability As Boolean = False

#End Region


End Module
End Namespace
