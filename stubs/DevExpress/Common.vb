' Stand-in for DevExpress.Utils, DevExpress.Skins and DevExpress.LookAndFeel (DevExpress WinForms),
' which no package registry serves. Appearances and skins act on plain Windows Forms controls.
Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
    End Class

    ''' <summary>Colours and font of a part; where it belongs to a control, the control takes them.</summary>
    Public Class AppearanceObject
        Private ReadOnly m_Owner As Control
        Private m_Font As Font = Control.DefaultFont
        Private m_BackColor As Color = Color.Empty
        Private m_ForeColor As Color = Color.Empty
        Public ReadOnly Property Options As New AppearanceOptions
        Public Property BackColor2 As Color
        Public Property GradientMode As Drawing2D.LinearGradientMode

        Public Sub New()
        End Sub
        Public Sub New(owner As Control)
            m_Owner = owner
        End Sub

        Public Property Font As Font
            Get
                Return If(m_Owner Is Nothing, m_Font, m_Owner.Font)
            End Get
            Set(value As Font)
                m_Font = value
                If m_Owner IsNot Nothing Then m_Owner.Font = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return If(m_Owner Is Nothing, m_BackColor, m_Owner.BackColor)
            End Get
            Set(value As Color)
                m_BackColor = value
                If m_Owner IsNot Nothing Then m_Owner.BackColor = value
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return If(m_Owner Is Nothing, m_ForeColor, m_Owner.ForeColor)
            End Get
            Set(value As Color)
                m_ForeColor = value
                If m_Owner IsNot Nothing Then m_Owner.ForeColor = value
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.Skins
    Public Class SkinContainer
        Public ReadOnly Property SkinName As String
        Friend ReadOnly Property BackColor As Color
        Friend Sub New(name As String, back As Color)
            SkinName = name
            BackColor = back
        End Sub
    End Class

    ''' <summary>The skins a form can wear: each gives the form its back colour.</summary>
    Public Class SkinManager
        Public Shared ReadOnly Property [Default] As New SkinManager
        Public ReadOnly Property Skins As New List(Of SkinContainer) From {
            New SkinContainer("Default", SystemColors.Control), New SkinContainer("Blue", Color.LightSteelBlue),
            New SkinContainer("Black", Color.DimGray), New SkinContainer("Silver", Color.Silver)}

        ''' <summary>Skinned title bars: the forms here keep the window manager's, so there is nothing to switch.</summary>
        Public Shared Sub EnableFormSkins()
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>A form's skin: setting SkinName with UseDefaultLookAndFeel off recolours the form.</summary>
    Public Class UserLookAndFeel
        Private ReadOnly m_Owner As Control
        Private m_SkinName As String = "Default"
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Sub New(owner As Control)
            m_Owner = owner
        End Sub
        Public Property SkinName As String
            Get
                Return m_SkinName
            End Get
            Set(value As String)
                m_SkinName = value
                Dim skin = DevExpress.Skins.SkinManager.Default.Skins.FirstOrDefault(Function(s) s.SkinName = value)
                If skin IsNot Nothing AndAlso Not UseDefaultLookAndFeel Then m_Owner.BackColor = skin.BackColor
            End Set
        End Property
    End Class
End Namespace
