' Turns a filter name chosen in an image combo box into a GDI+ color matrix and wraps it in an
' operation that redraws an image through that matrix. The control raises Changed whenever the
' combo box value changes, and GetOperation is then called to build the matrix for the current
' name. FilterOperation.Apply draws the input onto a new bitmap of the same size with the matrix
' applied, so the input image is not altered.
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors.ImageEditor

Public Class FiltersControl
    Implements IToolSettingsControl
    Sub New()
        InitializeComponent()
        ' Any change of the selected filter is passed on as Changed so the host can ask for a new
        ' operation.
        AddHandler ImageComboBoxEdit1.EditValueChanged, Sub(s, e)
                                                            RaiseChanged()
                                                        End Sub
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Selects the first item after loading so the editor does not start empty.
        ImageComboBoxEdit1.SelectedIndex = 0
    End Sub
    Public Event Changed As EventHandler Implements IToolSettingsControl.Changed
    Private Sub RaiseChanged()
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Kept as a field, so a value that matches no case below reuses the matrix from the previous
    ''' call.
    ''' </summary>
    Private matrix As ColorMatrix
    Public Function GetOperation() As DevExpress.XtraEditors.ImageEditor.BaseGraphicOperation Implements DevExpress.XtraEditors.ImageEditor.IToolSettingsControl.GetOperation
        ' Each colour is treated as the row vector [r g b a 1] times the matrix: row i says how
        ' input channel i feeds each output column, and the fifth row adds a constant offset.
        Select Case ImageComboBoxEdit1.EditValue
            Case "Normal"
                matrix = New ColorMatrix()
            Case "Grayscale"
                matrix = New ColorMatrix(New Single()() {New Single() {0.33F, 0.33F, 0.33F, 0, 0}, New Single() {0.59F, 0.59F, 0.59F, 0, 0}, New Single() {0.11F, 0.11F, 0.11F, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "Sepia"
                matrix = New ColorMatrix(New Single()() {New Single() {0.393F, 0.349F, 0.272F, 0, 0}, New Single() {0.769F, 0.686F, 0.534F, 0, 0}, New Single() {0.189F, 0.168F, 0.131F, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "Polaroid"
                matrix = New ColorMatrix(New Single()() {New Single() {1.438F, -0.062F, -0.062F, 0, 0}, New Single() {-0.122F, 1.378F, -0.122F, 0, 0}, New Single() {0.016F, -0.016F, 1.438F, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0.03F, 0.05F, -0.2F, 0, 1}})
            Case "Negative"
                ' The diagonal of -1 plus the offset row of 1 give r' = 1 - r, so a red of 0.2
                ' becomes 0.8 while alpha is kept.
                matrix = New ColorMatrix(New Single()() {New Single() {-1, 0, 0, 0, 0}, New Single() {0, -1, 0, 0, 0}, New Single() {0, 0, -1, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {1, 1, 1, 0, 1}})
            Case "Black & White"
                matrix = New ColorMatrix(New Single()() {New Single() {1.5F, 1.5F, 1.5F, 0, 0}, New Single() {1.5F, 1.5F, 1.5F, 0, 0}, New Single() {1.5F, 1.5F, 1.5F, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {-1, -1, -1, 0, 1}})
            Case "BGR"
                ' Input red feeds output blue and input blue feeds output red, so the two channels
                ' are swapped and green is unchanged.
                matrix = New ColorMatrix(New Single()() {New Single() {0, 0, 1, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {1, 0, 0, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "GBR"
                matrix = New ColorMatrix(New Single()() {New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {1, 0, 0, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "Red"
                ' The rows for green and blue are arrays of five zeros, so only the red channel
                ' survives.
                matrix = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0}, New Single(4) {}, New Single(4) {}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "Green"
                matrix = New ColorMatrix(New Single()() {New Single(4) {}, New Single() {0, 1, 0, 0, 0}, New Single(4) {}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
            Case "Blue"
                matrix = New ColorMatrix(New Single()() {New Single(4) {}, New Single(4) {}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
                    New Single() {0, 0, 0, 0, 1}})
        End Select
        Return New FilterOperation(matrix)
    End Function
End Class
Public Class FilterOperation
    Inherits BaseCachedGraphicOperation
    Public Sub New(ByVal matrix As ColorMatrix)
        Me.Matrix = matrix
    End Sub
    Public Property Matrix() As ColorMatrix
        Get
            Return privateMatrix
        End Get
        Protected Set(ByVal value As ColorMatrix)
            privateMatrix = value
        End Set
    End Property

    Public Overrides Function Apply(ByVal input As Image) As Image
        ' The output has the input's size, and the full source rectangle is mapped onto it one to
        ' one in pixels.
        Dim outputImage As Image = New Bitmap(input.Width, input.Height)
        Using canvas As Graphics = Graphics.FromImage(outputImage), imageAttributes As New ImageAttributes()
            ' ImageAttributes applies the matrix to every pixel that is drawn, and both it and the
            ' canvas are disposed when the Using block ends, while the bitmap is returned to the
            ' caller.
            imageAttributes.SetColorMatrix(Matrix)
            canvas.DrawImage(input, New Rectangle(0, 0, outputImage.Width, outputImage.Height), 0, 0, outputImage.Width, outputImage.Height, _
                GraphicsUnit.Pixel, imageAttributes)
        End Using
        Return outputImage
    End Function
    Private privateMatrix As ColorMatrix
End Class
