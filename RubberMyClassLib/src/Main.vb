Option Strict
''' <summary>
''' Keeps one XOR-drawn rectangle on a PictureBox. BoxMouseMove, BoxMouseDown and BoxPaint take
''' the event arguments, and nothing here subscribes to the events itself.
''' </summary>
Public Class Main
    Implements IDisposable

#Region " Costanti "
    Private Const R2_NOTXORPEN As Integer = 10  'Set destination to inverse of pen XOR current destination color.
    Private Const R2_NOT As Integer = 6 'Inverts the screen color.
    Private Const R2_COPYPEN As Integer = 13
    Private Const PS_SOLID As Integer = 0   'The pen as a solid color.
    Private Const NULL_BRUSH As Integer = 5 'No brush
    Private Const PS_DOT As Integer = 2 ' The pen as a dotted line.
    Private Const PS_DASH As Integer = 1    ' The pen as a dashed line ie. "_ _ _".
    Private Const PS_DASHDOT As Integer = 3 ' The pen as an alternating dash-dot line.
    Private Const PS_DASHDOTDOT As Integer = 4  '  The pen as an alternating dash-dot-dot line.
    Private Const BLACK_PEN As Integer = 7  'The default pen of a device context.
#End Region

#Region " Dichiarazione Funzioni Bitmap "
    Private SRCCOPY As Integer = &HCC0020
    Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer
    Private Declare Function CreateCompatibleDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function CreateCompatibleBitmap Lib "GDI32" (ByVal hDC As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function SelectObject Lib "GDI32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function BitBlt Lib "GDI32" (ByVal srchDC As Integer, ByVal srcX As Integer, ByVal srcY As Integer, ByVal srcW As Integer, ByVal srcH As Integer, ByVal desthDC As Integer, ByVal destX As Integer, ByVal destY As Integer, ByVal op As Integer) As Integer
    Private Declare Function DeleteDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function DeleteObject Lib "GDI32" (ByVal hObj As Integer) As Integer
#End Region

#Region " Box Class Variables "
    Private RiquadroHdcBox As IntPtr    'Hdc of Box
    Private RiquadroDisegnatoreBox As Graphics  'Graphics Creator of Box
    Private Disegna As Boolean  'If True Draw Rectangle
    Private BoxCreato As Boolean    'If False No Box Has been cretate
    Private RiquadroPennaStile As Integer = PS_DOT  'Style of Box, PS_xxx
    Private RiquadroPennaBox As Integer 'Pen of Box, from CreatePen
    Private RiquadroModoPrecedenteBox As Integer 'Draw mode that SetROP2 replaced
    Private RiquadroOggettoBox As Integer   'Object that SelectObject replaced
    Private MouseX As Integer   'Mouse > X coordinate
    Private MouseY As Integer   'Mouse > Y coordinate
    Private StMouseX As Integer 'MouseX when Start
    Private StMouseY As Integer 'MouseY When start
    Private MouseDentroX As Integer 'MouseX when moving inside the box
    Private MouseDentroY As Integer 'MouseY when moving inside the box
    Private Disegno As PictureBox   'The sipport to draw partial Box, also referred as Container...
    Private RiquadroMouseSinistraB As Boolean   'True = MouseX is near Left Border of Box
    Private RiquadroMouseDestraB As Boolean 'True = MouseX is near Right Border of Box
    Private RiquadroMouseSupB As Boolean    'True = MouseY is near to Up Border of Box
    Private RiquadroMouseInfB As Boolean    'True = MouseY is near to Under Border of Box
    Private RiquadroMouseDentroB As Boolean 'True = Mouse XY is Inside Box
    Private RiquadroMouseEsternoB As Boolean    'True = MouseXY is Outside of Box
    Private PassWord As String = "" 'PassWord when creating Box
    Private PassWordVerification As String = "C5DE05E0-61EA-4328-9751-2AB943637A80" 'My Key-PassWord
#End Region

#Region " Gestione Codici Bloccati "
    Sub New()
    End Sub
    ''' <summary>
    ''' Releases what BoxCreate took: the pen, the device context and the Graphics. The object is then
    ''' as before BoxCreate.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        If BoxCreato Then
            SelectObject(RiquadroHdcBox, GetStockObject(BLACK_PEN))
            DeleteObject(RiquadroPennaBox)
            RiquadroDisegnatoreBox.ReleaseHdc(RiquadroHdcBox)
            RiquadroDisegnatoreBox.Dispose()
            BoxCreato = False
            Disegna = False
        End If
    End Sub
#End Region

#Region " Funzioni Api Box "

    'Dichiarazioni delle funzioni API Usate
    Private Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Private Declare Function SetROP2 Lib "gdi32" (ByVal hDC As IntPtr, ByVal nDrawMode As Integer) As Integer
    Private Declare Function Rectangle Lib "gdi32" (ByVal hDC As IntPtr, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Private Declare Function Ellipse Lib "gdi32" (ByVal hdc As IntPtr, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Long
    Private Declare Function GetStockObject Lib "gdi32" (ByVal nIndex As Integer) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As Integer) As Integer
#End Region

#Region " Methodi "
    Sub BoxMouseMove(ByVal e As MouseEventArgs)
        Dim X_ As Integer = e.X
        Dim Y_ As Integer = e.Y
        If Disegna Then
            ' While the left button is held, the old rectangle is drawn again first to erase
            ' it, then the bounds change, then the new one is drawn. Dropping either draw
            ' leaves trails or makes the outline vanish.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'Prepara il riquadro alla pulitura
                Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
                'Calcolatore di costante...
                If RiquadroMouseSinistraB Then
                    ' An edge moves only if at least two pixels stay between it and the
                    ' opposite edge. During a resize StMouseX therefore stays below MouseX,
                    ' and StMouseY below MouseY.
                    If X_ < MouseX - 1 Then StMouseX = X_
                End If
                If RiquadroMouseDestraB Then
                    If X_ > StMouseX + 1 Then MouseX = X_
                End If
                If RiquadroMouseSupB Then
                    If Y_ < MouseY - 1 Then StMouseY = Y_
                End If
                If RiquadroMouseInfB Then
                    If Y_ > StMouseY + 1 Then MouseY = Y_
                End If
                If RiquadroMouseDentroB Then
                    ' The move adds the offset since the last event. For example, a last X of
                    ' 100 and a current X of 104 shift both X edges by 4. MouseDentroX and
                    ' MouseDentroY then become the new reference.
                    StMouseX = StMouseX - MouseDentroX + X_
                    StMouseY = StMouseY - MouseDentroY + Y_
                    MouseX = MouseX - MouseDentroX + X_
                    MouseY = MouseY - MouseDentroY + Y_
                    MouseDentroX = X_
                    MouseDentroY = Y_
                End If
                'Riscrive nuova posizione di box
                Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
            Else
                ' Modes are chosen only while no button is held. A drag keeps the mode picked
                ' at the last hover, even if the pointer leaves the edge.
                RiquadroMouseSinistraB = False
                RiquadroMouseDestraB = False
                RiquadroMouseSupB = False
                RiquadroMouseInfB = False
                RiquadroMouseDentroB = False
                RiquadroMouseEsternoB = False
                'Controlla se il mouse è vicino al riquadro...
                If X_ >= StMouseX And X_ < StMouseX + 1 And Y_ > StMouseY And Y_ < MouseY Then
                    ' Each edge zone is a single pixel, for example X_ equal to StMouseX, and
                    ' leaves out the corners. Corners fall through to the move test below. The
                    ' edge tests must stay ahead of it, because its range also covers the
                    ' border pixels.
                    Disegno.Cursor = Cursors.SizeWE
                    RiquadroMouseSinistraB = True
                ElseIf X_ >= MouseX And X_ < MouseX + 1 And Y_ > StMouseY And Y_ < MouseY Then
                    Disegno.Cursor = Cursors.SizeWE
                    RiquadroMouseDestraB = True
                ElseIf Y_ >= StMouseY And Y_ < StMouseY + 1 And X_ > StMouseX And X_ < MouseX Then
                    Disegno.Cursor = Cursors.SizeNS
                    RiquadroMouseSupB = True
                ElseIf Y_ >= MouseY And Y_ < MouseY + 1 And X_ > StMouseX And X_ < MouseX Then
                    Disegno.Cursor = Cursors.SizeNS
                    RiquadroMouseInfB = True
                ElseIf Y_ >= StMouseY And Y_ < MouseY + 1 And X_ >= StMouseX And X_ < MouseX + 1 Then
                    Disegno.Cursor = Cursors.SizeAll
                    RiquadroMouseDentroB = True
                Else
                    Disegno.Cursor = Cursors.Default
                    RiquadroMouseEsternoB = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the reference point for moving. Without it, the first drag step shifts the box by
    ''' the distance from a stale point.
    ''' </summary>
    Sub BoxMouseDown(ByVal e As MouseEventArgs)
        MouseDentroX = e.X
        MouseDentroY = e.Y
    End Sub

#End Region

#Region " Properties "

    Property BoxPassWord() As String
        'Usare la Stringa passata alla property BoxPassWord per acquisire un codice di accesso
        Get
            ' Reports only the registration state, never the stored value.
            If PassWord <> "" Then Return "Registred" Else Return "UnRegistred"
        End Get
        Set(ByVal Value As String)
            ' Any value that does not match clears the registration. BoxCreate then refuses
            ' until the matching value is set again.
            If PassWordVerification = Value Then
                PassWord = PassWordVerification
            Else
                PassWord = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Values equal the PS_ pen styles, so the chosen style passes straight to CreatePen.
    ''' </summary>
    Enum BoxStyleMode As Integer
        Line = PS_SOLID
        Dash = PS_DASH
        Dot = PS_DOT
        DashDot = PS_DASHDOT
        DashDotDot = PS_DASHDOTDOT
    End Enum
    Property BoxStyle() As BoxStyleMode
        Get
            Return CType(RiquadroPennaStile, BoxStyleMode)
        End Get
        Set(ByVal Value As BoxStyleMode)
            RiquadroPennaStile = Value
            If BoxCreato Then
                ' The outline is erased with the old pen before the pens are swapped. A dotted
                ' erase over a dashed outline would not cancel.
                If Disegna Then Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
                ' The old pen can be deleted only once the new one has replaced it in the device context.
                RiquadroPennaBox = CreatePen(RiquadroPennaStile, 1, 0)
                DeleteObject(SelectObject(RiquadroHdcBox, RiquadroPennaBox))
                If Disegna Then Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
            End If
        End Set
    End Property
    ReadOnly Property BoxBound() As Rectangle
        Get
            BoxBound.X = StMouseX
            BoxBound.Y = StMouseY
            ' Width and height are the distances between the corners. For example, (20,30) and
            ' (70,90) give 50 by 60.
            BoxBound.Width = MouseX - StMouseX
            BoxBound.Height = MouseY - StMouseY
            Return BoxBound
        End Get
    End Property
    Property BoxVisible() As Boolean
        Get
            Return Disegna
        End Get
        Set(ByVal Value As Boolean)
            If BoxCreato Then
                ' Hide and show draw only when the state actually changes. A second draw would
                ' erase a visible outline.
                If Value = False Then
                    If Disegna Then
                        Disegna = False
                        Disegno.Cursor = Cursors.Default
                        Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
                    End If
                Else
                    If Disegna = False Then
                        Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
                        Disegna = True
                    End If
                End If
            Else
                ' Before BoxCreate there is no device context, so the box stays hidden
                ' whatever value is assigned.
                Disegna = False
            End If
        End Set
    End Property

#End Region

#Region " Events "
    Sub BoxPaint(ByVal e As PaintEventArgs)
        If Disegna Then
            'dichiarazione var
            Dim hdc As IntPtr
            ' A repaint of the picture box wipes the outline. It is drawn once on the paint
            ' device context with the same pen, mode and brush as in BoxCreate.
            hdc = e.Graphics.GetHdc()
            RiquadroOggettoBox = SelectObject(hdc, RiquadroPennaBox)
            RiquadroModoPrecedenteBox = SetROP2(hdc, R2_NOTXORPEN)
            RiquadroOggettoBox = SelectObject(hdc, GetStockObject(NULL_BRUSH))
            Rectangle(hdc, StMouseX, StMouseY, MouseX, MouseY)
            e.Graphics.ReleaseHdc(hdc)
        End If
    End Sub
#End Region

#Region " Cursori "
    Sub BoxCreate(ByVal Pict As PictureBox, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer)
        'Costruttore del riquadro
        'Funzionamento:
        '1. If not BoxCreato Then
        '    - Salva il controllo nella variabile Disegno aumento della creazione del riquadro
        '    - Elimina l'utilizzo di quel PictureBox per disegnarci sopra, creiamo un Drawer (Disegnatore)
        '    - Prendiamo sul disegnatore la sua Graphics.HDC ovvero  il suo strumento di disegno che è dentro di lui
        '    - Assegnazione delle penne al Graphic.HDC per la disegnatura
        '    - Assegnamento della varibile Creator a True per la variabile BoxCreato
        '2. If Disegna Then and not BoxCreate Then
        '    - Assegnamento della varibile Draw (disegna) a false
        '3. Definitivo:
        '    - Inserimento dei valori x e y nelle variabile StMouseX\StMouseY e MouseX\MouseY
        '    - Disegno del riquadro grazie alla proprietà Draw (disegna) valorizzata uguale a True allamomento del costruttore... 

        '1.      If not BoxCreato Then
        If PassWord = PassWordVerification Then
            ' The device context is taken once and kept until Dispose. Drawing
            ' outside BoxPaint all goes through RiquadroHdcBox, with the pen, mode and brush
            ' selected here.
            If Not BoxCreato Then
                '    - Salva il controllo nella variabile Disegno aumento della creazione del riquadro
                Disegno = Pict
                '        - Elimina l'utilizzo di quel PictureBox per disegnarci sopra, creiamo un Drawer (Disegnatore)
                RiquadroDisegnatoreBox = Pict.CreateGraphics
                '        - Prendiamo sul disegnatore la sua Graphics.HDC ovvero  il suo strumento di disegno che è dentro di lui
                RiquadroHdcBox = RiquadroDisegnatoreBox.GetHdc
                '        - Assegnazione delle penne al Graphic.HDC per la disegnatura
                RiquadroPennaBox = CreatePen(RiquadroPennaStile, 1, 0)
                RiquadroOggettoBox = SelectObject(RiquadroHdcBox, RiquadroPennaBox)
                ' With R2_NOTXORPEN and a black pen (colour 0), each pixel under the line
                ' becomes its own inverse. Drawing the same rectangle a second time therefore
                ' restores the picture, and every erase in this class depends on that.
                RiquadroModoPrecedenteBox = SetROP2(RiquadroHdcBox, R2_NOTXORPEN)
                ' The null brush leaves the inside unfilled, so only the outline is inverted.
                RiquadroOggettoBox = SelectObject(RiquadroHdcBox, GetStockObject(NULL_BRUSH))
                '        - Assegnamento della varibile Creator a True per la variabile BoxCreato
                BoxCreato = True
            Else
                ' An existing box is erased before its coordinates are replaced, because the
                ' XOR erase needs the old bounds.
                If Disegna Then
                    Disegna = False
                    Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
                End If
            End If

            '   Veri moduli di utilità:
            '    - Inserimento dei valori x e y nelle variabile StMouseX\StMouseY e MouseX\MouseY
            If X1 > X2 - 4 Then
                ' Swaps X1 and X2 with XOR, then forces a width of at least 4. X1 = 50, X2 =
                ' 20 becomes 20 to 50. X1 = 10, X2 = 12 is swapped too, to 12 and 10, and then
                ' X2 becomes 16.
                X1 = X1 Xor X2
                X2 = X1 Xor X2
                X1 = X1 Xor X2
                If X2 - X1 < 4 Then X2 = X1 + 4
            End If
            ' Same ordering and minimum height of 4 for Y.
            If Y1 > Y2 - 4 Then
                Y1 = Y1 Xor Y2
                Y2 = Y1 Xor Y2
                Y1 = Y1 Xor Y2
                If Y2 - Y1 < 4 Then Y2 = Y1 + 4
            End If
            StMouseX = X1
            StMouseY = Y1
            MouseX = X2
            MouseY = Y2
            '    - Disegno del riquadro grazie alla proprietà Draw (disegna) valorizzata uguale a True alla momento del costruttore...
            Rectangle(RiquadroHdcBox, StMouseX, StMouseY, MouseX, MouseY)
            Disegna = True
        Else
            ' Without registration nothing is created or drawn, and the method ends after the
            ' message.
            MsgBox("Enter Your Pass Code")
        End If
    End Sub
#End Region

End Class
