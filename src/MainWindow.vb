' Converts text pasted into the editor box into HTML character entities and puts the result on the
' clipboard. When the window loads, it builds myChars from every even-indexed entry of myList, so
' a character's position in myChars is its pair number. The convert handler looks up each
' character there and reads the entity name from the entry that follows it. Converting disables
' its own button and clearing the field enables it again, so each paste is encoded only once. Two
' checkboxes add "<br>" before line breaks and turn double spaces into non-breaking spaces.
Imports System.Windows

Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Pairs of character then entity name; the character sits at an even index and its name right
    ''' after it. Each character entry must be a single Char, or the positions in myChars stop
    ''' lining up with the pairs.
    ''' </summary>
    Dim myList As String() = New String() {"À", "Agrave", "Á", "Aacute",
    "Â", "Acirc", "Ã", "Atilde", "Ä", "Auml", "Å", "Aring", "Æ", "AElig",
    "Ç", "Ccedil", "È", "Egrave", "É", "Eacute", "Ê", "Ecirc", "Ë", "Euml",
    "Ì", "Igrave", "Í", "Iacute", "Î", "Icirc", "Ï", "Iuml", "Ñ", "Ntilde",
    "Ò", "Ograve", "Ó", "Oacute", "Ô", "Ocirc", "Õ", "Otilde", "Œ", "OElig",
    "Ö", "Ouml", "Ø", "Oslash", "Š", "Scaron", "Ù", "Ugrave", "Ú", "Uacute",
    "Û", "Ucirc", "Ü", "Uuml", "Ý", "Yacute", "Ÿ", "Yuml", "Ð", "ETH",
    "Þ", "THORN", "ß", "szlig", "à", "agrave", "á", "aacute", "â", "acirc",
    "ã", "atilde", "ä", "auml", "å", "aring", "æ", "aelig", "ç", "ccedil",
    "è", "egrave", "é", "eacute", "ê", "ecirc", "ë", "euml", "ì", "igrave",
    "í", "iacute", "î", "icirc", "ï", "iuml", "ñ", "ntilde", "ò", "ograve",
    "ó", "oacute", "ô", "ocirc", "õ", "otilde", "œ", "oelig", "ö", "ouml",
    "ø", "oslash", "š", "scaron", "ù", "ugrave", "ú", "uacute", "û", "ucirc",
    "ü", "uuml", "ý", "yacute", "ÿ", "yuml", "ð", "eth", "þ", "thorn",
    "¼", "frac14", "½", "frac12", "¾", "frac34", "<", "lt", ">", "gt",
    "¹", "sup1", "²", "sup2", "³", "sup3", "«", "laquo", "»", "raquo",
    "×", "times", "÷", "divide", "⁄", "frasl", "±", "plusmn", "·", "middot",
    "&", "amp", "°", "deg", "º", "ordm", "©", "copy", "®", "reg", "™", "trade",
    "§", "sect", "¡", "iexcl", "¿", "iquest", "ˆ", "circ", "˜", "tilde",
    "´", "acute", "¨", "uml", "¸", "cedil", "¯", "macr", "¶", "para",
    "¦", "brvbar", "•", "bull", "…", "hellip", "‰", "permil", "‾", "oline",
    "µ", "micro", "ª", "ordf", "¬", "not", "–", "ndash", "—", "mdash",
    "'", "apos", "ƒ", "fnof", "€", "euro", "£", "pound", "¢", "cent",
    "¥", "yen", "¤", "curren", "⅓", "frac13", "⅔", "frac23", "⅕", "frac15",
    "⅖", "frac25", "⅗", "frac35", "⅘", "frac45", "⅙", "frac16", "⅚", "frac56",
    "⅛", "frac18", "⅜", "frac38", "⅝", "frac58", "⅞", "frac78", "‘", "lsquo",
    "’", "rsquo", "‚", "sbquo", "′", "prime", "†", "dagger", "„", "bdquo",
    "″", "Prime", "‡", "Dagger", "‹", "lsaquo", "›", "rsaquo", "〈", "lang",
    "〉", "rang", "↵", "crarr", "←", "larr", "→", "rarr", "↔", "harr", "↑",
    "uarr", "↓", "darr", "⇐", "lArr", "⇑", "uArr", "⇔", "hArr", "⇒", "rArr",
    "⇓", "dArr", "⌈", "lceil", "⌉", "rceil", "⌊", "lfloor", "⌋", "rfloor",
    "◊", "loz", "♠", "spades", "♥", "hearts", "♦", "diams", "♣", "clubs",
    "℘", "weierp", "ℵ", "alefsym", "ℑ", "image", "ℜ", "real", "∂", "part",
    "∀", "forall", "∃", "exist", "∅", "empty", "∇", "nabla", "−", "minus",
    "∈", "isin", "∉", "notin", "∋", "ni", "∏", "prod", "∑", "sum", "∗", "lowast",
    "√", "radic", "∝", "prop", "∞", "infin", "∠", "ang", "∧", "and", "∨", "or",
    "∩", "cap", "∪", "cup", "∫", "int", "∴", "there4", "∼", "sim", "≅", "cong",
    "≈", "asymp", "≠", "ne", "≡", "equiv", "≤", "le", "≥", "ge", "⊕", "oplus",
    "⊗", "otimes", "⊂", "sub", "⊃", "sup", "⊄", "nsub", "⊆", "sube", "⊇", "supe",
    "⊥", "perp", "⋅", "sdot", "ϑ", "thetasym", "ϒ", "upsih", "ϖ", "piv", "Α", "Alpha",
    "Β", "Beta", "Γ", "Gamma", "Δ", "Delta", "Ε", "Epsilon", "α", "alpha", "β", "beta",
    "γ", "gamma", "δ", "delta", "ε", "epsilon", "Ζ", "Zeta", "Η", "Eta", "Θ", "Theta",
    "Ι", "Iota", "Κ", "Kappa", "ζ", "zeta", "η", "eta", "θ", "theta", "ι", "iota", "κ", "kappa",
    "Λ", "Lambda", "Μ", "Mu", "Ν", "Nu", "Ξ", "Xi", "Ο", "Omicron", "λ", "lambda", "μ", "mu",
    "ν", "nu", "ξ", "xi", "ο", "omicron", "Π", "Pi", "Ρ", "Rho", "Σ", "Sigma", "Τ", "Tau",
    "π", "pi", "ρ", "rho", "σ", "sigma", "ς", "sigmaf", "τ", "tau", "Υ", "Upsilon", "Φ", "Phi",
    "Χ", "Chi", "Ψ", "Psi", "Ω", "Omega", "υ", "upsilon", "φ", "phi", "χ", "chi", "ψ", "psi",
    "ω", "omega"}

    ''' <summary>
    ''' Filled once in Window_Loaded with one Char per pair. If the pair-count check fails it stays
    ''' empty, so every lookup returns -1 and only the three quote characters below get encoded.
    ''' </summary>
    Dim myChars As String = ""

    Private Sub VervangButton_Click(sender As Object, e As RoutedEventArgs) Handles VervangButton.Click
        ' Stays disabled until VeldLeegButton is used. A second pass would turn the '&' of each
        ' produced entity into "&amp;".
        Me.VervangButton.IsEnabled = False
        SetStatus("Plak te converteren tekst in het editor veld")

        Dim myChar As Char
        Dim myText As String
        ' The field is read once; the encoded result is built up in myText and written back only
        ' after the loop.
        Dim myString As String = Me.EditorTextBox.Text

        myText = ""
        ' For empty text the loop runs zero times, but the empty field is still cleared, selected
        ' and copied below.
        For i = 0 To myString.Length - 1 Step 1

            myChar = myString.Chars(i)
            ' Because each even myList entry added exactly one Char, the index found here is the
            ' pair number. IndexOf on a Char compares ordinally and returns the first match.
            Dim pairNumber As Integer = myChars.IndexOf(myChar)

            ' These three characters have no pair in myList, so they get fixed entity names here.
            ' They are tested before the pair lookup and so take precedence.
            If myChar = """" Then
                myText = myText & "&quot;"
            ElseIf myChar = ChrW(8220) Then
                myText = myText & "&ldquo;"
            ElseIf myChar = ChrW(8221) Then
                myText = myText & "&rdquo;"
            ElseIf pairNumber >= 0 Then
                ' For example, "Á" is pair 1, so its name is myList(2 * 1 + 1) = myList(3) =
                ' "Aacute", giving "&Aacute;".
                myText = myText & "&" & myList(2 * pairNumber + 1) & ";"
            Else
                ' Characters with no pair, such as plain letters, digits and spaces, are copied
                ' unchanged.
                myText = myText & myChar
            End If

        Next

        ' This runs after encoding, so the inserted "<br>" is not escaped to "&lt;br&gt;". Only CR
        ' LF pairs match; a lone LF is left as it is.
        If Me.BRCheckBox.IsChecked = True Then
            myText = myText.Replace(vbCrLf, "<br>" & vbCrLf)
        End If

        If Me.SPCheckBox.IsChecked = True Then
            ' Replace scans left to right without overlap. Three spaces give "&nbsp;" followed by
            ' two spaces, and four spaces give "&nbsp; &nbsp; ".
            myText = myText.Replace("  ", "&nbsp;" & " ")
        End If

        ' Copy only takes the selection, so SelectAll must come first for the whole converted text
        ' to reach the clipboard.
        Me.EditorTextBox.Clear()
        Me.EditorTextBox.Text = myText
        Me.EditorTextBox.SelectAll()
        Me.EditorTextBox.Copy()

        SetStatus("Geconverteerde tekst is op het clipboard gezet")
    End Sub

    ''' <summary>
    ''' Undoes the centred prompt layout set at load and enables conversion again, which allows one
    ''' conversion per cleared field.
    ''' </summary>
    Private Sub VeldLeegButton_Click(sender As Object, e As RoutedEventArgs) Handles VeldLeegButton.Click
        Me.EditorTextBox.Clear()
        Me.EditorTextBox.HorizontalContentAlignment = Windows.HorizontalAlignment.Left
        Me.EditorTextBox.VerticalContentAlignment = Windows.VerticalAlignment.Top
        Me.VervangButton.IsEnabled = True
        Me.EditorTextBox.Focus()
        SetStatus("Gereed")
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' An odd count means some entry has no partner, so the character positions and 2 *
        ' pairNumber + 1 would no longer line up with the pairs.
        Dim lengte As Integer = myList.Length
        If lengte Mod 2 <> 0 Then
            FoutMelding(0)
        Else
            ' Step 2 takes only the character entries: indexes 0, 2, 4 give "À", "Á", "Â", so
            ' myChars starts with "ÀÁÂ".
            For i = 0 To lengte - 1 Step 2
                myChars = myChars & myList(i)
            Next
        End If
        ' The prompt is centred; VeldLeegButton_Click restores top-left alignment when the field
        ' is cleared.
        Me.EditorTextBox.Text = "Maak dit veld leeg, plak daarna de tekst in dit veld."
        Me.EditorTextBox.HorizontalContentAlignment = Windows.HorizontalAlignment.Center
        Me.EditorTextBox.VerticalContentAlignment = Windows.VerticalAlignment.Center
        SetStatus("Gereed")
    End Sub

    Private Sub StopButton_Click(sender As Object, e As RoutedEventArgs) Handles StopButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs for every close, including the one from StopButton. Setting Cancel to True keeps the
    ''' window open when the user answers No.
    ''' </summary>
    Private Sub MainWindow_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.SetStatus("Afsluiten ...")
        If MessageBox.Show("Programma Afsluiten?", "Afsluiten", MessageBoxButton.YesNo, MessageBoxImage.Exclamation) = MessageBoxResult.Yes Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        Me.SetStatus("Gereed")
    End Sub

    ''' <summary>
    ''' DoEvents processes pending window messages, so the new status text can be drawn before the
    ''' calling handler continues its work.
    ''' </summary>
    Private Sub SetStatus(ByVal melding As Object)
        Me.StatusLabel.Content = melding
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only 0 has its own message; any other number is shown in a generic error text. The window
    ''' itself is not closed here.
    ''' </summary>
    Private Sub FoutMelding(ByVal nr As Object)
        If nr = 0 Then
            MessageBox.Show("Het aantal items in myList is geen veelvoud van 2" & Environment.NewLine & "Programma wordt afgebroken",
                            "Fatale Fout",
                            MessageBoxButton.OK,
                            MessageBoxImage.Error)
        Else
            MessageBox.Show("Onbekende fout nr. " & CStr(nr) & Environment.NewLine & "Programma wordt afgebroken",
                            "Fatale Fout",
                            MessageBoxButton.OK,
                            MessageBoxImage.Error)
        End If
    End Sub

    Private Sub BRCheckBox_Checked(sender As Object, e As RoutedEventArgs)

    End Sub
End Class
