' Stand-in for the host's J2 library: the controls, dialogs and helpers that the plug-in calls.
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace J2
    Public Class myUserControl : Inherits UserControl : End Class
    Public Class myNumericUpDown : Inherits NumericUpDown : End Class
    Public Class myLabel : Inherits Label : End Class
    Public Class myFlowLayoutPanel : Inherits FlowLayoutPanel : End Class
    Public Class myDataGridView : Inherits DataGridView : End Class

    Public Class myPictureButton
        Inherits PictureBox
        Private _ImageResource As J2Resources.enumImages
        Public Property OnlyNonTransparentAreasAreClickable As Boolean
        Public Property ShadowSize As Size

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Property ImageResource As J2Resources.enumImages
            Get
                Return _ImageResource
            End Get
            Set(value As J2Resources.enumImages)
                _ImageResource = value
                Image = New Bitmap(13, 13)
            End Set
        End Property
    End Class

    Public Class frmDialog
        Inherits Form
        Public ReadOnly OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Public ReadOnly Cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}

        Public Sub New(oMain As Control)
            oMain.Dock = DockStyle.Fill
            Controls.AddRange({oMain, OK, Cancel})
            AcceptButton = OK
            CancelButton = Cancel
        End Sub
    End Class

    Public Class J2HtmlEditor
        Inherits TextBox

        Public Sub New()
            Multiline = True
        End Sub

        Public WriteOnly Property InnerHtml As String
            Set(value As String)
                Text = value
            End Set
        End Property

        Public ReadOnly Property DocumentHtml As String
            Get
                Return Text
            End Get
        End Property
    End Class

    Public Class frmHTMLNote
        Inherits frmDialog
        Public ReadOnly J2HtmlEditor1 As J2HtmlEditor = DirectCast(Controls(0), J2HtmlEditor)
        Private ReadOnly txtSubject As New TextBox With {.Dock = DockStyle.Top}

        Public Sub New()
            MyBase.New(New J2HtmlEditor)
            Controls.Add(txtSubject)
        End Sub

        Public Sub SubjectVisible(bVisible As Boolean)
            txtSubject.Visible = bVisible
        End Sub
    End Class

    Public Class frmPropertyEditor
        Inherits frmDialog

        Public Sub New()
            MyBase.New(New PropertyGrid)
        End Sub

        Public Property oClass As Object
            Get
                Return DirectCast(Controls(0), PropertyGrid).SelectedObject
            End Get
            Set(value As Object)
                DirectCast(Controls(0), PropertyGrid).SelectedObject = value
            End Set
        End Property
    End Class

    Public Module Numeric_Extensions
        Public Function NumRound(value As Decimal, decimals As Integer) As Decimal
            Return Math.Round(value, decimals, MidpointRounding.AwayFromZero)
        End Function
    End Module

    Public Module Binary
        Public Function BitTest(value As Long, bit As Integer) As Boolean
            Return (value And (1L << bit)) <> 0
        End Function
    End Module

    Public Module String_Extensions
        <Extension>
        Public Function IsNullOrEmpty(value As String) As Boolean
            Return String.IsNullOrEmpty(value)
        End Function

        <Extension>
        Public Function FormatWith(format As String, ParamArray args As Object()) As String
            Return String.Format(format, args)
        End Function
    End Module

    Public Module Assembly_Extensions
        <Extension>
        Public Function LastWriteTime(oAssembly As Assembly) As Date
            Return IO.File.GetLastWriteTime(oAssembly.Location)
        End Function

        <Extension>
        Public Function AssemblyVersion(oAssembly As Assembly) As Version
            Return oAssembly.GetName.Version
        End Function
    End Module

    Public Module Utility
        Public Property DebugMode As Boolean
    End Module

    Public Class clsUserInfo
        Public Property IsDealer As Boolean
    End Class

    Public Class clsApp
        Public Property AppName As String
        Public Property UserInfo As New clsUserInfo
    End Class

    Public Module Project_Public
        Public Property oApp As clsApp
    End Module
End Namespace

Namespace J2.J2Logs
    Public Module modLog
        Public Sub LogError(ex As Exception)
            Trace.TraceError(ex.ToString)
        End Sub
    End Module
End Namespace

Namespace J2.J2Dialogue
    Public Module modDialogues
        Public Sub ErrorMsg(strText As String)
            MessageBox.Show(strText, Project_Public.oApp?.AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Module
End Namespace
