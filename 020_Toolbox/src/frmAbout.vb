' Builds and runs the About dialog. It shows the application's version and a credits panel that
' scrolls upward continuously. On load, InitCredit renders every credit line once into an
' offscreen bitmap sized to fit the text, choosing the acknowledgement paragraphs by the culture
' held in StringUtilities.ci. The timer then moves the shared yPos offset up one pixel per tick
' and invalidates the label. The label's Paint handler draws that bitmap at the offset. The bitmap
' has to exist before the timer starts, because both the tick and the paint read it.
Imports Toolbox.Global
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class frmAbout
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Sets the current thread's UI culture to StringUtilities.ci before InitializeComponent, so
    ''' culture-dependent resource lookups made while the form is built follow the application's
    ''' chosen culture rather than the system default.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' The order matters here: InitCredit must run before TimeCredit is enabled, because
    ''' TimeCredit_Tick reads myBmp.Height and would find no bitmap otherwise.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        btnOK.Visible = True

        CenterToParent()


        InitCredit()
        TimeCredit.Enabled = True
        grpCredits.Visible = True

        ' Shows the executing application's assembly version as its full four-part string.
        LabelBuild.Text = My.Application.Info.Version.ToString()


    End Sub

    ''' <summary>
    ''' Closing the form is the only action of the OK button.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub
    Private Sub frmAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

#Region "Credit Control"
    ''' <summary>
    ''' Holds the fully rendered credits image. InitCredit replaces it and lblCredits_Paint draws
    ''' it, offset vertically by yPos.
    ''' </summary>
    Private myBmp As Bitmap
    ''' <summary>
    ''' Vertical pixel offset of the credits image inside lblCredits. It starts at the label's
    ''' height, so the text enters from the bottom, and it grows more negative as the text scrolls
    ''' up.
    ''' </summary>
    Private yPos As Integer
#End Region


    ''' <summary>
    ''' Draws the whole bitmap at (0, yPos) and lets the label clip it, so only the visible window
    ''' of credits appears.
    ''' </summary>
    Private Sub lblCredits_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblCredits.Paint


        e.Graphics.DrawImage(myBmp, New PointF(0, yPos))

    End Sub

    ''' <summary>
    ''' Each tick moves the image up one pixel. Example: with a label 200 high and a bitmap 1000
    ''' high, yPos runs from 200 down to -1001. At that point -yPos exceeds 1000, so it resets to
    ''' 200 and the credits start again from below the label.
    ''' </summary>
    Private Sub TimeCredit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeCredit.Tick

        ' Frame Changed.
        If (-1 * yPos) > myBmp.Height Then
            ' Restart Bitmap.
            yPos = lblCredits.Height
        Else
            ' Move Current.
            yPos = yPos - 1
        End If


        ' Redraw
        lblCredits.Invalidate()

    End Sub

    ''' <summary>
    ''' Resets the scroll position, then rebuilds the credits bitmap from scratch. The bitmap is one
    ''' image the width of lblCredits, with every line centred horizontally and stacked top to
    ''' bottom.
    ''' </summary>
    Private Sub InitCredit()
        yPos = lblCredits.Height

        ' An entry beginning with "<b>" is drawn bold after the three-character marker is
        ' stripped. A single-space entry acts as a blank spacer line between groups.
        Dim aCredits() As String = { _
            "<b>" & StringUtilities.GetStringResource("TBCreditSeniorResearchScientist"), _
            "Alan Fairbrook", " ", _
            "<b>" & StringUtilities.GetStringResource("TBCreditCarbonModelingExtensionForester"), _
            "Nora Wexley", " ", _
            "<b>" & StringUtilities.GetStringResource("TBCreditSoftwareDevelopmentTeam"), _
            "Owen Castell " & StringUtilities.GetStringResource("TBCreditLeader"), _
            "Lena Hartwig", _
            "Peter Valcourt", _
            "Ruth Ellery", " ", _
            "<b>" & StringUtilities.GetStringResource("TBForestCarbonLifeCycleAnalyst"), "Tomas Bricker", " ", _
            "<b>" & StringUtilities.GetStringResource("TBResearchScientist"), _
            "Ada Quinlan", "Hugo Pennant", _
            "Iris Dalmont", " "}

        ' Copies the fixed entries into a list so the culture-specific paragraph lines can be
        ' appended after them.
        Dim myList As List(Of String) = New List(Of String)(aCredits)


        ' Picks the paragraph text by substring match on the culture name, so any name containing
        ' "fr", such as a regional French variant, takes the first branch. The check for "es" runs
        ' only when "fr" did not match.
        If StringUtilities.ci.Name.Contains("fr") Then
            myList.AddRange(New String() { _
           "Le MBC-SFC3 à l'échelle des opérations a été", _
           "élaboré par l’équipe du bilan du carbone du", _
           "Service canadien des forêts (EBC-SFC) de", _
           "Ressources naturelles Canada. L’EBC-SFC comprend", _
           "des membres provenant du Centre de foresterie du", _
           "Pacifique, à Victoria en Colombie-Britannique, et", _
           "du Centre de foresterie du Nord, à Edmonton en", _
           "Alberta.", _
           "", _
           "Le MBC-SFC3 a été élaboré en partenariat avec", _
           "l’aide financière du Réseau canadien de forêts", _
           "modèles (RCFM) pour que sa distribution et son", _
           "utilisation soient gratuites. Un financement a", _
           "aussi été obtenu du Fonds d’action pour le", _
           "changement climatique, du Plan d’action 2000 et", _
           "du Service canadien des forêts.", _
           "", _
           "Nous remercions Marc Delorme, Frank Ashby et le", _
           "comité d’indicateurs locaux du Réseau canadien de", _
           "forêts modèles pour leurs conseils et leur appui", _
           "de ce projet entre 2001 et 2007.", _
           "", _
           "L’aide technique et professionnelle au cours de", _
           "l’élaboration du prototype du modèle a été fournie", _
           "par les forêts modèles Lac Abitibi et Ouest de", _
           "Terre-Neuve. Nous remercions particulièrement Neil", _
           "Corbett, Leo Harnett, Ray Mildon, Ann Mildon, Glen", _
           "Rostow, Carl Feeney, Tod Wrenfield et Ivo Brandt.", _
           "Des contributions additionnelles à l’élaboration", _
           "du modèle ont été apportées par le ministère des", _
           "Richesses naturelles de l’Ontario, le ministère des", _
           "Ressources naturelles du Québec et Remsoft Inc.", _
           "", _
           "Nous remercions Dale Morrow, Sam Kettering et Wei", _
           "(Vic) Lanning du Service canadien des forêts (Centre de", _
           "foresterie du Pacifique) pour l’élaboration des", _
           "équations et des paramètres de volume marchand à", _
           "biomasse ainsi que pour leur aide à leur intégration", _
           "dans le MBC-SFC3.", _
           "", _
           "Nous remercions Ted van Horne et Joan Pellett du", _
           "Service canadien des forêts (Centre de foresterie des", _
           "Grand Lacs et Centre de foresterie du Nord) pour leur", _
           "contribution à l’élaboration des matrices de perturbation", _
           "de feu par défaut au moyen du modèle sur les effets des", _
           "incendies en milieu boréal (BORFIRE).", _
           "", _
           "Nous soulignons les contributions du groupe de contact du", _
           "Réseau de forêts modèles et des autres testeurs bêta pour", _
           "la mise à l’essai du modèle, les commentaires sur la", _
           "conception du modèle et pour avoir fourni des données", _
           "pour aider à la conception." & vbTab})
        ElseIf StringUtilities.ci.Name.Contains("es") Then
            myList.AddRange(New String() { _
           "El modelo CBM-CFS3 a escala de las operaciones", _
           "fue elaborado por el grupo de trabajo encargado", _
           "de la contabilización del carbono (CFS-CAT) del", _
           "Servicio Forestal Canadiense del Ministerio de", _
           "Recursos Naturales de Canadá. El CFS-CAT está", _
           "formado por miembros del Centro Forestal del", _
           "Pacífico en Victoria, Colombia Británica, y del", _
           "Centro Forestal del Norte en Edmonton, Alberta.", _
           "", _
           "El CBM-CFS3 fue elaborado con la ayuda financiera", _
           "de la Red Canadiense de Bosques Modelo (CMFN) para", _
           "que el modelo pudiera usarse y estuviera disponible", _
           "gratuitamente. También recibió financiación del Fondo", _
           "de Acción para el Cambio Climático, del Plan de Acción", _
           "2000 y del Servicio Forestal Canadiense.", _
           "", _
           "Estamos muy agradecidos a Marc Delorme, Frank Ashby", _
           "y al Comité de Indicadores Locales de la Red Canadiense", _
           "de Bosques Modelo por su orientación y apoyo al proyecto", _
           "desde 2001 a 2007.", _
           "", _
           "El Bosque Modelo del Lago Abitibi y el Bosque Modelo de", _
           "Terranova Occidental ofrecieron apoyo técnico y profesional", _
           "durante la elaboración del prototipo de modelo. Vaya nuestro", _
           "agradecimiento concretamente a Neil Corbett, Leo Harnett,", _
           "Ray Mildon, Ann Mildon, Glen Rostow, Carl Feeney, ", _
           "Tod Wrenfield, y Ivo Brandt. También recibimos ayuda para la", _
           "elaboración del modelo de los ministerios de Recursos ", _
           "Naturales de Ontario y Quebec y de Remsoft Inc. ", _
           "", _
           "Gracias a Dale Morrow, Sam Kettering y Wei (Vic)", _
           "Lanning del Servicio Forestal Canadiense (Centro Forestal ", _
           "del Pacífico) por la elaboración de ecuaciones y", _
           "parámetros comerciables entre volumen y biomasa y por", _
           "su ayuda para incorporar estas ecuaciones y parámetros", _
           "en el modelo CBM-CFS3.", _
           "", _
           "Gracias a Ted van Horne y Joan Pellett del Servicio", _
           "Forestal Canadiense (Centro Forestal de los Grandes Lagos", _
           "y Centro Forestal del Norte) por su ayuda en la elaboración", _
           "de matrices regionales predeterminadas de perturbación", _
           "por fuego mediante el modelo Boreal Fire Effects (BORFIRE)", _
           "", _
           "También agradecemos las contribuciones del Grupo de Contacto", _
           "de la Red Canadiense de Bosques Modelo y de otros usuarios", _
           "beta que probaron el modelo, hicieron comentarios sobre su", _
           "diseño y ofrecieron datos para ayudar a su elaboración."})
        Else

            ' Every culture whose name contains neither "fr" nor "es" gets this text.
            myList.AddRange(New String() { _
           "The operational-scale CBM-CFS3 was developed by", _
           "the carbon accounting team (CFS-CAT) of Natural", _
           "Resources Canada’s Canadian Forest Service. The", _
           "CFS-CAT comprises team members from both the", _
           "Pacific Forestry Centre, in Victoria, British", _
           "Columbia, and the Northern Forestry Centre, in", _
           "Edmonton, Alberta.", _
           "", _
           "The CBM-CFS3 was developed in partnership with", _
           "funding assistance from the Canadian Model Forest", _
           "Network (CMFN), for free availability and use.", _
           "Funding was also provided by the Climate Change", _
           "Action Fund, Action Plan 2000 and the Canadian", _
           "Forest Service.", _
           "", _
           "We thank Marc Delorme, Frank Ashby, and the", _
           "Canadian Model Forest Network Local Level", _
           "Indicators Committee for their guidance and support", _
           "of this project from 2001 to 2007.", _
           "", _
           "Technical and professional assistance during", _
           "development of the model prototype was provided by", _
           "the Lake Abitibi Model Forest and the Western", _
           "Newfoundland Model Forest. In particular, we thank", _
           "Neil Corbett, Leo Harnett, Ray Mildon, Ann Mildon,", _
           "Glen Rostow, Carl Feeney, Tod Wrenfield, and Ivo", _
           "Brandt. Additional contributions to model development", _
           "were made by the Ontario Ministry of Natural", _
           "Resources, the Quebec Ministry of Natural Resources,", _
           "and Remsoft Inc.", _
           "", _
           "We thank Dale Morrow, Sam Kettering, and Wei", _
           "(Vic) Lanning at the Canadian Forest Service (Pacific", _
           "Forestry Centre) for the development of the", _
           "merchantable volume-to-biomass equations and", _
           "parameters and their assistance with incorporating", _
           "these equations and parameters into the CBM-CFS3.", _
           "", _
           "We thank Ted van Horne and Joan Pellett at the", _
           "Canadian Forest Service (Great Lakes Forestry Centre", _
           "and Northern Forestry Centre) for their contribution", _
           "to the development of the default regional fire", _
           "disturbance matrices using the Boreal Fire Effects", _
           "Model (BORFIRE).", _
           "", _
           "We acknowledge the contributions of the Model Forest", _
           "Network Contact Group and other beta-users in testing", _
           "the model, providing feedback on model design, and", _
           "providing data to assist with the design."})
        End If

        ' Both fonts are created here and disposed once drawing is finished.
        Dim myFont As Font = New Font("Verdana", 8)
        Dim myFontB As Font = New Font("Verdana", 8, FontStyle.Bold)

        ' This first bitmap is only a throwaway surface for obtaining a Graphics to measure with.
        ' It is disposed straight after measuring the first entry.
        Dim myBmp As Bitmap = New Bitmap(lblCredits.Width, myFont.Height * myList.Count)
        Dim myMeasureG As Graphics = Graphics.FromImage(myBmp)
        Dim myStrSize As System.Drawing.SizeF = myMeasureG.MeasureString(myList.Item(0), myFont)
        myMeasureG.Dispose()
        myBmp.Dispose()
        ' The final height assumes every line is as tall as the measured first line. Example: 80
        ' entries at a measured height of 13.5 gives CInt(1080) = 1080 pixels.
        myBmp = New Bitmap(lblCredits.Width, CInt(myStrSize.Height * myList.Count))
        Dim myG As Graphics = Graphics.FromImage(myBmp)
        ' Anti-aliased text rendering smooths the glyphs drawn into the bitmap.
        myG.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        Dim i, y As Integer

        ' y is the running top edge for the next line. It starts at zero because Integer locals
        ' default to zero.
        For i = 0 To myList.Count - 1
            ' and draw each line
            Dim myStrFormat As StringFormat = StringFormat.GenericDefault.Clone

            ' Bold entries are measured with the bold font, so their centring uses the bold width.
            ' Example: label width 300 and text width 180 give x = 60.
            If myList.Item(i).StartsWith("<b>") = True Then
                Dim temp As String = myList.Item(i).Substring(3)
                myStrSize = myG.MeasureString(temp, myFontB, New PointF(0, 0), myStrFormat)
                myG.DrawString(temp, myFontB, Brushes.Black, ((lblCredits.Width - myStrSize.Width) / 2), y)
            Else
                ' An empty entry is measured as a single space so it still yields a line height.
                ' Without that, the blank separator lines would add no vertical gap.
                myStrSize = myG.MeasureString(CStr(IIf(myList.Item(i).Length = 0, " ", myList.Item(i))), myFont, New PointF(0, 0), myStrFormat)
                myG.DrawString(myList.Item(i), myFont, Brushes.Black, ((lblCredits.Width - myStrSize.Width) / 2), y)
            End If
            ' Moves down by the height just measured, truncated to whole pixels, so lines of
            ' different heights still stack without overlap.
            y += CInt(myStrSize.Height)
            myStrFormat.Dispose()
        Next
        ' Frees the drawing surface and both fonts. The bitmap itself is kept, because it is still
        ' needed for painting.
        myG.Dispose()
        myFont.Dispose()
        myFontB.Dispose()

        ' Publishes the finished bitmap to the field only after every line has been drawn,
        ' replacing the image the paint handler uses.
        Me.myBmp = myBmp
    End Sub


    ''' <summary>
    ''' Checks the modifier keys held at the moment of the double-click. Close is called for each of
    ''' Shift, Alt and Control that is not held, so it is skipped only when all three are down.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Control.ModifierKeys And Keys.Shift) <> Keys.Shift Then
            Close()
        End If
        If (Control.ModifierKeys And Keys.Alt) <> Keys.Alt Then
            Close()
        End If
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
            Close()
        End If

        ' Rebuilds the credits and restarts the scroll from the bottom of the label, the same
        ' sequence as the Load handler.
        InitCredit()
        TimeCredit.Enabled = True
        grpCredits.Visible = True
    End Sub


End Class
