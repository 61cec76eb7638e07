' Stand-in for the suite's Logic.NET.UI framework, which is not to be had: the form base and the
' controls that FrmSetupHS uses, built on the Windows Forms controls they resemble, with only the
' members that its form files use.

Namespace Global.Logic.NET.UI.WinControls

    Public Class LogicForm
        Inherits System.Windows.Forms.Form
    End Class

    Public Class ucLogicTableLayoutPanel
        Inherits System.Windows.Forms.TableLayoutPanel

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub
    End Class

    Public Class ucLogicButtonSimple
        Inherits System.Windows.Forms.Button
    End Class

    Public Class ucLogicProgressBar
        Inherits System.Windows.Forms.ProgressBar
    End Class

End Namespace

Namespace Global.Logic.NET.UI.Controls

    Public Enum enumBoundControlValueType
        ValueMember
    End Enum

    Public Enum enumPropertyToValidate
        Text
    End Enum

    Public Class ucLogicCombo
        Inherits System.Windows.Forms.ComboBox

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property ListIndex() As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Sub AddItem(ByVal item As Object)
            Items.Add(item)
        End Sub
    End Class

    Public Class ucLogicButton
        Inherits System.Windows.Forms.Button

        Public Property AllowChangeCaption As Boolean
        Public Property BackgroundColor As System.Drawing.Color
        Public Property Caption As String
        Public Property CompatibilityIndex As Integer
        Public Property CompatibilityName As String
        Public Property PropAllowConfigModify As Boolean
        Public Property PropBaseSizer As Object
    End Class

    Public Class ucLogicLabel
        Inherits System.Windows.Forms.Label

        Public Property AllowChangeCaption As Boolean
        Public Property AllowChangeIsRequired As Boolean
        Public Property Caption As String
        Public Property CheckForNilValue As Boolean
        Public Property CompatibilityIndex As Integer
        Public Property CompatibilityName As String
        Public Property PropAllowConfigModify As Boolean
        Public Property PropBaseLabel As Object
        Public Property PropBaseSizer As Object
        Public Property PropBoundControl As System.Windows.Forms.Control
        Public Property PropBoundControlFocused As Boolean
        Public Property PropBoundControlIndex As Integer
        Public Property PropBoundControlType As enumBoundControlValueType
        Public Property PropBoundControlValueToValidate As enumPropertyToValidate
        Public Property PropDefaultColor As System.Drawing.Color
        Public Property PropErrorMessage As String
        Public Property PropExpression As String
        Public Property PropHandleMouseDown As Boolean
        Public Property PropRequired As Boolean
        Public Property PropRequiredColor As System.Drawing.Color
        Public Property PropShowChecked As Boolean
        Public Property TabControlIndex As Integer
        Public Property TabControlName As String
        Public Property TextForNilValue As String
    End Class

End Namespace
