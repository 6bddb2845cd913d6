''' <summary>
''' Base for on-screen indicators: it holds a bounds rectangle (Left, Top, Width, Height) and an
''' owning MainFrm. Draw raises DrawGraphic so that each subclass renders itself in its own handler.
''' Draw does nothing while Owner is Nothing, so handlers can dereference Owner without checking it.
''' The bounds are plain storage; nothing here validates them or repaints when they change.
''' </summary>
Public Class Graphic
    Public Owner As MainFrm
    Private w As Integer
    Private h As Integer
    Private l As Integer
    Private t As Integer

    Public Event DrawGraphic()

    Public Sub New(ByVal sOwner As MainFrm)
        Owner = sOwner
    End Sub

    Public Property Top() As Integer
        Get
            Return t
        End Get
        Set(ByVal Value As Integer)
            t = Value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return l
        End Get
        Set(ByVal Value As Integer)
            l = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return w
        End Get
        Set(ByVal Value As Integer)
            w = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return h
        End Get
        Set(ByVal Value As Integer)
            h = Value
        End Set
    End Property

    Public Sub Draw()
        If IsNothing(Owner) Then Exit Sub
        RaiseEvent DrawGraphic()
    End Sub
End Class
