' Stand-in for the workflow designer's property-pane controls, which cannot be had here: the base of
' the custom editors, the change event they follow, and the designer's message box, which writes
' its caption and text to standard error instead of showing a modal box.
Imports Laserfiche.ComponentModel
Imports Laserfiche.Custom.Activities

Namespace Laserfiche.ComponentModel

    Public Class PropertyValueChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal propertyName As String)
            Me.PropertyName = propertyName
        End Sub

        Public ReadOnly Property PropertyName As String
    End Class

End Namespace

Namespace Laserfiche.UI

    Public Enum LfMessageBoxConfiguration
        OK
        [Error]
    End Enum

    Public NotInheritable Class LfMessageBox

        Public Shared Sub Show(ByVal text As String, ByVal caption As String, ByVal configuration As LfMessageBoxConfiguration)
            Console.Error.WriteLine(caption & ": " & text)
        End Sub

    End Class

End Namespace

Namespace Laserfiche.UI.EditPanel

    ''' <summary>
    ''' A property-pane editor, bound by the designer to one property of a proxy.
    ''' </summary>
    Public Class EditPanelControlBase
        Inherits System.Windows.Forms.UserControl

        Private _proxy As CustomSingleEntryActivityProxy
        Private _propertyName As String

        ''' <summary>
        ''' Binds the editor to the property, as the designer does when it shows the pane.
        ''' </summary>
        Public Sub Bind(ByVal proxy As CustomSingleEntryActivityProxy, ByVal propertyName As String)
            _proxy = proxy
            _propertyName = propertyName
            AddHandler proxy.PropertyChanged, AddressOf Proxy_PropertyChanged
            OnContextChanged()
        End Sub

        ''' <summary>
        ''' The bound property's value on the proxy; an editor not bound yet has none to read or write.
        ''' </summary>
        Public Property Value As Object
            Get
                If _proxy Is Nothing Then Return Nothing
                Return _proxy.GetProperty(_propertyName)
            End Get
            Set(ByVal value As Object)
                If _proxy IsNot Nothing Then _proxy.SetProperty(_propertyName, value)
            End Set
        End Property

        Private Sub Proxy_PropertyChanged(ByVal sender As Object, ByVal e As PropertyValueChangedEventArgs)
            If e.PropertyName = _propertyName Then OnValueChanged(e)
        End Sub

        Protected Overridable Sub OnContextChanged()
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As PropertyValueChangedEventArgs)
        End Sub

        Public Overridable Sub EditProperty()
        End Sub

        Public Overridable Shadows Sub Load()
        End Sub

        Public Overridable Sub Save()
        End Sub

    End Class

End Namespace
