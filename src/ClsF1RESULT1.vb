''' <summary>
''' Keeps a form's position, size and window state together so they can be passed around as one
''' object. Each property only reads or writes its own private field, with no checks or side
''' effects. Until set, the values are the type defaults: a zero Point and Size and the Normal
''' window state.
''' </summary>
Public Class clsF1RESULT1                       'F1RESULT1 の概要の説明です
    Private g_objFormLocation As Point          ' フォームの位置
    Private g_objFormSize As Size               ' フォームの大きさ
    Private g_objWindowState As _               ' フォームの表示状態
                FormWindowState

    Public Property FormLocation() As Point
        Get
            Return g_objFormLocation
        End Get
        Set(ByVal Value As Point)
            g_objFormLocation = Value
        End Set
    End Property


    Public Property FormSize() As Size
        Get
            Return g_objFormSize
        End Get
        Set(ByVal Value As Size)
            g_objFormSize = Value
        End Set
    End Property

    Public Property WindowState() As FormWindowState
        Get
            Return g_objWindowState
        End Get
        Set(ByVal Value As FormWindowState)
            g_objWindowState = Value
        End Set
    End Property

End Class
