''' <summary>
''' Keeps one pressed-or-released flag for each Windows Forms Keys name and reads it back by key.
''' SetKey writes the flag through a Select Case on the key's number and can be called only from
''' inside the assembly. The default Item property builds a string from the key's enum name, finds
''' the private field with that name by reflection and returns its value. The two halves meet only
''' through the field names, so every field must keep the exact spelling of a Keys member. A new or
''' default value of the structure has every flag False, and each copy keeps its own flags.
''' </summary>
Public Structure KeyboardStateInfo
	''' <summary>
	''' Example: state(Keys.W) turns Keys.W into the string "W", finds the private Boolean field W
	''' and returns its flag. The key must be a single named Keys member: a combined value such as
	''' Keys.A Or Keys.Shift has no enum name, so Enum.GetName gives Nothing and there is no name to
	''' look up.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal key As System.Windows.Forms.Keys) As Boolean
		Get

			' NonPublic Or Instance is needed because every flag is a Private instance field, and
			' without NonPublic GetField finds none of them. Bracketed fields such as [Return] or
			' [Next] carry their names without the brackets, so the string "Return" matches. When
			' several Keys names share a number, Enum.GetName may return any of them, which is why
			' SetKey writes every field of such a number.
			Dim f As Reflection.FieldInfo = Me.GetType.GetField([Enum].GetName(GetType(System.Windows.Forms.Keys), key), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
			' GetValue receives Me boxed, so it reads a copy of the structure as it stands at this
			' call. The returned Object is narrowed implicitly to the Boolean result.
			Return f.GetValue(Me)

		End Get
	End Property
	''' <summary>
	''' Each field below is the flag of the Keys member with the same name. Renaming or misspelling
	''' one makes Item fail for that key even if the matching Case line in SetKey is updated,
	''' because the lookup goes by the enum's own name string.
	''' </summary>
	Private None As Boolean
	Private LButton As Boolean
	Private RButton As Boolean
	Private Cancel As Boolean
	Private MButton As Boolean
	Private XButton1 As Boolean
	Private XButton2 As Boolean
	Private Back As Boolean
	Private Tab As Boolean
	Private LineFeed As Boolean
	Private Clear As Boolean
	Private Enter As Boolean
	''' <summary>
	''' Bracketed because Return is a keyword. It shares its number with Enter, and SetKey writes
	''' both fields on the same Case.
	''' </summary>
	Private [Return] As Boolean
	Private ShiftKey As Boolean
	Private ControlKey As Boolean
	Private Menu As Boolean
	Private Pause As Boolean
	Private CapsLock As Boolean
	''' <summary>
	''' Capital and CapsLock are one number. Both fields are kept so that whichever name Item
	''' resolves to holds the current flag.
	''' </summary>
	Private Capital As Boolean
	Private HangulMode As Boolean
	Private HanguelMode As Boolean
	Private KanaMode As Boolean
	Private JunjaMode As Boolean
	Private FinalMode As Boolean
	Private KanjiMode As Boolean
	Private HanjaMode As Boolean
	Private Escape As Boolean
	Private IMEConvert As Boolean
	Private IMENonconvert As Boolean
	Private IMEAccept As Boolean
	''' <summary>
	''' Spelled as the Keys member of that name, which has the same number as IMEAccept. Both fields
	''' are therefore written together.
	''' </summary>
	Private IMEAceept As Boolean
	Private IMEModeChange As Boolean
	Private Space As Boolean
	''' <summary>
	''' Prior and PageUp are one number, and so are PageDown and Next below. Each pair is written on
	''' a single Case in SetKey.
	''' </summary>
	Private Prior As Boolean
	Private PageUp As Boolean
	Private PageDown As Boolean
	Private [Next] As Boolean
	Private [End] As Boolean
	Private Home As Boolean
	Private Left As Boolean
	Private Up As Boolean
	Private Right As Boolean
	Private Down As Boolean
	Private [Select] As Boolean
	Private Print As Boolean
	Private Execute As Boolean
	Private Snapshot As Boolean
	Private PrintScreen As Boolean
	Private Insert As Boolean
	Private [Delete] As Boolean
	Private Help As Boolean
	''' <summary>
	''' D0 to D9 are the top-row digits. The keypad digits have separate NumPad fields and numbers,
	''' so the two rows are tracked apart.
	''' </summary>
	Private D0 As Boolean
	Private D1 As Boolean
	Private D2 As Boolean
	Private D3 As Boolean
	Private D4 As Boolean
	Private D5 As Boolean
	Private D6 As Boolean
	Private D7 As Boolean
	Private D8 As Boolean
	Private D9 As Boolean
	Private A As Boolean
	Private B As Boolean
	Private C As Boolean
	Private D As Boolean
	Private E As Boolean
	Private F As Boolean
	Private G As Boolean
	Private H As Boolean
	Private I As Boolean
	Private J As Boolean
	Private K As Boolean
	Private L As Boolean
	Private M As Boolean
	Private N As Boolean
	Private O As Boolean
	Private P As Boolean
	Private Q As Boolean
	Private R As Boolean
	Private S As Boolean

	Private T As Boolean
	Private U As Boolean
	Private V As Boolean
	Private W As Boolean
	Private X As Boolean
	Private Y As Boolean
	Private Z As Boolean
	Private LWin As Boolean
	Private RWin As Boolean
	Private Apps As Boolean
	Private Sleep As Boolean
	Private NumPad0 As Boolean
	Private NumPad1 As Boolean
	Private NumPad2 As Boolean
	Private NumPad3 As Boolean
	Private NumPad4 As Boolean
	Private NumPad5 As Boolean
	Private NumPad6 As Boolean
	Private NumPad7 As Boolean
	Private NumPad8 As Boolean
	Private NumPad9 As Boolean
	Private Multiply As Boolean
	Private Add As Boolean
	Private Separator As Boolean
	Private Subtract As Boolean
	Private [Decimal] As Boolean
	Private Divide As Boolean
	Private F1 As Boolean
	Private F2 As Boolean
	Private F3 As Boolean
	Private F4 As Boolean
	Private F5 As Boolean
	Private F6 As Boolean
	Private F7 As Boolean
	Private F8 As Boolean
	Private F9 As Boolean
	Private F10 As Boolean
	Private F11 As Boolean
	Private F12 As Boolean
	Private F13 As Boolean
	Private F14 As Boolean
	Private F15 As Boolean
	Private F16 As Boolean
	Private F17 As Boolean
	Private F18 As Boolean
	Private F19 As Boolean
	Private F20 As Boolean
	Private F21 As Boolean
	Private F22 As Boolean
	Private F23 As Boolean
	Private F24 As Boolean
	Private NumLock As Boolean
	Private Scroll As Boolean
	''' <summary>
	''' LShiftKey and RShiftKey are separate numbers from ShiftKey and from the Shift modifier bit.
	''' Each of these flags changes only when its own value is passed to SetKey.
	''' </summary>
	Private LShiftKey As Boolean
	Private RShiftKey As Boolean
	Private LControlKey As Boolean
	Private RControlKey As Boolean
	Private LMenu As Boolean
	Private RMenu As Boolean
	Private BrowserBack As Boolean
	Private BrowserForward As Boolean
	Private BrowserRefresh As Boolean
	Private BrowserStop As Boolean
	Private BrowserSearch As Boolean
	Private BrowserFavorites As Boolean
	Private BrowserHome As Boolean
	Private VolumeMute As Boolean
	Private VolumeDown As Boolean
	Private VolumeUp As Boolean
	Private MediaNextTrack As Boolean
	Private MediaPreviousTrack As Boolean
	Private MediaStop As Boolean
	Private MediaPlayPause As Boolean
	Private LaunchMail As Boolean
	Private SelectMedia As Boolean
	Private LaunchApplication1 As Boolean
	Private LaunchApplication2 As Boolean
	Private OemSemicolon As Boolean
	Private Oem1 As Boolean
	Private Oemplus As Boolean
	Private Oemcomma As Boolean
	Private OemMinus As Boolean
	Private OemPeriod As Boolean
	Private Oem2 As Boolean
	Private OemQuestion As Boolean
	Private Oem3 As Boolean
	Private Oemtilde As Boolean
	Private Oem4 As Boolean
	Private OemOpenBrackets As Boolean
	Private OemPipe As Boolean
	Private Oem5 As Boolean
	Private OemCloseBrackets As Boolean
	Private Oem6 As Boolean
	Private OemQuotes As Boolean
	Private Oem7 As Boolean
	Private Oem8 As Boolean
	Private Oem102 As Boolean
	Private OemBackslash As Boolean
	Private ProcessKey As Boolean
	Private Packet As Boolean
	Private Attn As Boolean
	Private Crsel As Boolean
	Private Exsel As Boolean
	Private EraseEof As Boolean
	Private Play As Boolean
	Private Zoom As Boolean
	Private NoName As Boolean
	Private Pa1 As Boolean
	Private OemClear As Boolean
	''' <summary>
	''' KeyCode and Modifiers are masks, and Shift, Control and Alt are modifier bits rather than
	''' single keys. Their flags change only when SetKey receives exactly one of those values.
	''' </summary>
	Private KeyCode As Boolean
	Private Shift As Boolean
	Private Control As Boolean
	Private Alt As Boolean
	Private Modifiers As Boolean


	''' <summary>
	''' Writes value into the field or fields named for key. The structure is a value type, so the
	''' call changes only the instance it is made on; calling it on a copy, such as one returned
	''' from a property or function, leaves the stored state untouched. A key that matches no Case,
	''' for example Keys.A Or Keys.Shift, passes through the Select Case, which has no Case Else,
	''' and changes nothing.
	''' </summary>
	Friend Sub SetKey(ByVal key As System.Windows.Forms.Keys, ByVal value As Boolean)
		' Keys members that share a number reach the same Case, so that Case line writes the
		' field of every name of the number: the name lookup in Item may pick any of them. A
		' second Case for the other name of a pair would never run, because Select Case stops
		' at the first match.
		Select Case key
			' Keys.None is zero, so a call with a default Keys value lands here and sets the None
			' flag.
			Case Windows.Forms.Keys.None : Me.None = value
			Case Windows.Forms.Keys.LButton : Me.LButton = value
			Case Windows.Forms.Keys.RButton : Me.RButton = value
			Case Windows.Forms.Keys.Cancel : Me.Cancel = value
			Case Windows.Forms.Keys.MButton : Me.MButton = value
			Case Windows.Forms.Keys.XButton1 : Me.XButton1 = value
			Case Windows.Forms.Keys.XButton2 : Me.XButton2 = value
			Case Windows.Forms.Keys.Back : Me.Back = value
			Case Windows.Forms.Keys.Tab : Me.Tab = value
			Case Windows.Forms.Keys.LineFeed : Me.LineFeed = value
			Case Windows.Forms.Keys.Clear : Me.Clear = value
			' Example: Enter and Return are both 13, so SetKey(Keys.Return, True) runs this line
			' and sets both fields. Item(Keys.Return) then yields True whichever of the two names
			' Enum.GetName returns.
			Case Windows.Forms.Keys.Enter : Me.Enter = value : Me.Return = value
			Case Windows.Forms.Keys.ShiftKey : Me.ShiftKey = value
			Case Windows.Forms.Keys.ControlKey : Me.ControlKey = value
			Case Windows.Forms.Keys.Menu : Me.Menu = value
			Case Windows.Forms.Keys.Pause : Me.Pause = value
			Case Windows.Forms.Keys.Capital : Me.CapsLock = value : Me.Capital = value
			' Three names share this number, so three fields are written. Dropping one would let
			' Item read a stale False whenever GetName returns that name.
			Case Windows.Forms.Keys.KanaMode : Me.HangulMode = value : Me.HanguelMode = value : Me.KanaMode = value
			Case Windows.Forms.Keys.JunjaMode : Me.JunjaMode = value
			Case Windows.Forms.Keys.FinalMode : Me.FinalMode = value
			' KanjiMode has the same number as HanjaMode, so both flags move together.
			Case Windows.Forms.Keys.HanjaMode : Me.KanjiMode = value : Me.HanjaMode = value
			Case Windows.Forms.Keys.Escape : Me.Escape = value
			Case Windows.Forms.Keys.IMEConvert : Me.IMEConvert = value
			Case Windows.Forms.Keys.IMENonconvert : Me.IMENonconvert = value
			' The Case is written with IMEAccept, but a call with the other spelling has the same
			' number and also arrives here.
			Case Windows.Forms.Keys.IMEAccept : Me.IMEAccept = value : Me.IMEAceept = value
			Case Windows.Forms.Keys.IMEModeChange : Me.IMEModeChange = value
			Case Windows.Forms.Keys.Space : Me.Space = value
			' Written with Prior, but SetKey(Keys.PageUp, value) has the same number and also runs
			' this line.
			Case Windows.Forms.Keys.Prior : Me.Prior = value : Me.PageUp = value
			' Keys.Next and Keys.PageDown are one number, so both fields are written on this line.
			Case Windows.Forms.Keys.Next : Me.PageDown = value : Me.Next = value
			Case Windows.Forms.Keys.[End] : Me.End = value
			Case Windows.Forms.Keys.Home : Me.Home = value
			Case Windows.Forms.Keys.Left : Me.Left = value
			Case Windows.Forms.Keys.Up : Me.Up = value
			Case Windows.Forms.Keys.Right : Me.Right = value
			Case Windows.Forms.Keys.Down : Me.Down = value
			Case Windows.Forms.Keys.Select : Me.Select = value
			Case Windows.Forms.Keys.Print : Me.Print = value
			Case Windows.Forms.Keys.Execute : Me.Execute = value
			' Snapshot and PrintScreen share a number, so both fields hold the same flag after any
			' call for either name.
			Case Windows.Forms.Keys.Snapshot : Me.Snapshot = value : Me.PrintScreen = value
			Case Windows.Forms.Keys.Insert : Me.Insert = value
			Case Windows.Forms.Keys.Delete : Me.Delete = value
			Case Windows.Forms.Keys.Help : Me.Help = value
			Case Windows.Forms.Keys.D0 : Me.D0 = value
			Case Windows.Forms.Keys.D1 : Me.D1 = value
			Case Windows.Forms.Keys.D2 : Me.D2 = value
			Case Windows.Forms.Keys.D3 : Me.D3 = value
			Case Windows.Forms.Keys.D4 : Me.D4 = value
			Case Windows.Forms.Keys.D5 : Me.D5 = value
			Case Windows.Forms.Keys.D6 : Me.D6 = value
			Case Windows.Forms.Keys.D7 : Me.D7 = value
			Case Windows.Forms.Keys.D8 : Me.D8 = value
			Case Windows.Forms.Keys.D9 : Me.D9 = value
			Case Windows.Forms.Keys.A : Me.A = value
			Case Windows.Forms.Keys.B : Me.B = value
			Case Windows.Forms.Keys.C : Me.C = value
			Case Windows.Forms.Keys.D : Me.D = value
			Case Windows.Forms.Keys.E : Me.E = value
			Case Windows.Forms.Keys.F : Me.F = value
			Case Windows.Forms.Keys.G : Me.G = value
			Case Windows.Forms.Keys.H : Me.H = value
			Case Windows.Forms.Keys.I : Me.I = value
			Case Windows.Forms.Keys.J : Me.J = value
			Case Windows.Forms.Keys.K : Me.K = value
			Case Windows.Forms.Keys.L : Me.L = value
			Case Windows.Forms.Keys.M : Me.M = value
			Case Windows.Forms.Keys.N : Me.N = value
			Case Windows.Forms.Keys.O : Me.O = value
			Case Windows.Forms.Keys.P : Me.P = value
			Case Windows.Forms.Keys.Q : Me.Q = value
			Case Windows.Forms.Keys.R : Me.R = value
			Case Windows.Forms.Keys.S : Me.S = value
			Case Windows.Forms.Keys.T : Me.T = value
			Case Windows.Forms.Keys.U : Me.U = value
			Case Windows.Forms.Keys.V : Me.V = value
			Case Windows.Forms.Keys.W : Me.W = value
			Case Windows.Forms.Keys.X : Me.X = value
			Case Windows.Forms.Keys.Y : Me.Y = value
			Case Windows.Forms.Keys.Z : Me.Z = value
			Case Windows.Forms.Keys.LWin : Me.LWin = value
			Case Windows.Forms.Keys.RWin : Me.RWin = value
			Case Windows.Forms.Keys.Apps : Me.Apps = value
			Case Windows.Forms.Keys.Sleep : Me.Sleep = value
			Case Windows.Forms.Keys.NumPad0 : Me.NumPad0 = value
			Case Windows.Forms.Keys.NumPad1 : Me.NumPad1 = value
			Case Windows.Forms.Keys.NumPad2 : Me.NumPad2 = value
			Case Windows.Forms.Keys.NumPad3 : Me.NumPad3 = value
			Case Windows.Forms.Keys.NumPad4 : Me.NumPad4 = value
			Case Windows.Forms.Keys.NumPad5 : Me.NumPad5 = value
			Case Windows.Forms.Keys.NumPad6 : Me.NumPad6 = value
			Case Windows.Forms.Keys.NumPad7 : Me.NumPad7 = value
			Case Windows.Forms.Keys.NumPad8 : Me.NumPad8 = value
			Case Windows.Forms.Keys.NumPad9 : Me.NumPad9 = value
			Case Windows.Forms.Keys.Multiply : Me.Multiply = value
			Case Windows.Forms.Keys.Add : Me.Add = value
			Case Windows.Forms.Keys.Separator : Me.Separator = value
			Case Windows.Forms.Keys.Subtract : Me.Subtract = value
			Case Windows.Forms.Keys.Decimal : Me.Decimal = value
			Case Windows.Forms.Keys.Divide : Me.Divide = value
			Case Windows.Forms.Keys.F1 : Me.F1 = value
			Case Windows.Forms.Keys.F2 : Me.F2 = value
			Case Windows.Forms.Keys.F3 : Me.F3 = value
			Case Windows.Forms.Keys.F4 : Me.F4 = value
			Case Windows.Forms.Keys.F5 : Me.F5 = value
			Case Windows.Forms.Keys.F6 : Me.F6 = value
			Case Windows.Forms.Keys.F7 : Me.F7 = value
			Case Windows.Forms.Keys.F8 : Me.F8 = value
			Case Windows.Forms.Keys.F9 : Me.F9 = value
			Case Windows.Forms.Keys.F10 : Me.F10 = value
			Case Windows.Forms.Keys.F11 : Me.F11 = value
			Case Windows.Forms.Keys.F12 : Me.F12 = value
			Case Windows.Forms.Keys.F13 : Me.F13 = value
			Case Windows.Forms.Keys.F14 : Me.F14 = value
			Case Windows.Forms.Keys.F15 : Me.F15 = value
			Case Windows.Forms.Keys.F16 : Me.F16 = value
			Case Windows.Forms.Keys.F17 : Me.F17 = value
			Case Windows.Forms.Keys.F18 : Me.F18 = value
			Case Windows.Forms.Keys.F19 : Me.F19 = value
			Case Windows.Forms.Keys.F20 : Me.F20 = value
			Case Windows.Forms.Keys.F21 : Me.F21 = value
			Case Windows.Forms.Keys.F22 : Me.F22 = value
			Case Windows.Forms.Keys.F23 : Me.F23 = value
			Case Windows.Forms.Keys.F24 : Me.F24 = value
			Case Windows.Forms.Keys.NumLock : Me.NumLock = value
			Case Windows.Forms.Keys.Scroll : Me.Scroll = value
			Case Windows.Forms.Keys.LShiftKey : Me.LShiftKey = value
			Case Windows.Forms.Keys.RShiftKey : Me.RShiftKey = value
			Case Windows.Forms.Keys.LControlKey : Me.LControlKey = value
			Case Windows.Forms.Keys.RControlKey : Me.RControlKey = value
			Case Windows.Forms.Keys.LMenu : Me.LMenu = value
			Case Windows.Forms.Keys.RMenu : Me.RMenu = value
			Case Windows.Forms.Keys.BrowserBack : Me.BrowserBack = value
			Case Windows.Forms.Keys.BrowserForward : Me.BrowserForward = value
			Case Windows.Forms.Keys.BrowserRefresh : Me.BrowserRefresh = value
			Case Windows.Forms.Keys.BrowserStop : Me.BrowserStop = value
			Case Windows.Forms.Keys.BrowserSearch : Me.BrowserSearch = value
			Case Windows.Forms.Keys.BrowserFavorites : Me.BrowserFavorites = value
			Case Windows.Forms.Keys.BrowserHome : Me.BrowserHome = value
			Case Windows.Forms.Keys.VolumeMute : Me.VolumeMute = value
			Case Windows.Forms.Keys.VolumeDown : Me.VolumeDown = value
			Case Windows.Forms.Keys.VolumeUp : Me.VolumeUp = value
			Case Windows.Forms.Keys.MediaNextTrack : Me.MediaNextTrack = value
			Case Windows.Forms.Keys.MediaPreviousTrack : Me.MediaPreviousTrack = value
			Case Windows.Forms.Keys.MediaStop : Me.MediaStop = value
			Case Windows.Forms.Keys.MediaPlayPause : Me.MediaPlayPause = value
			Case Windows.Forms.Keys.LaunchMail : Me.LaunchMail = value
			Case Windows.Forms.Keys.SelectMedia : Me.SelectMedia = value
			Case Windows.Forms.Keys.LaunchApplication1 : Me.LaunchApplication1 = value
			Case Windows.Forms.Keys.LaunchApplication2 : Me.LaunchApplication2 = value
			' On each Oem line that sets two fields, one key has both a symbol name and a numbered
			' Oem name. The Case may be written with either name because both are the same number.
			Case Windows.Forms.Keys.OemSemicolon : Me.OemSemicolon = value : Me.Oem1 = value
			Case Windows.Forms.Keys.Oemplus : Me.Oemplus = value
			Case Windows.Forms.Keys.Oemcomma : Me.Oemcomma = value
			Case Windows.Forms.Keys.OemMinus : Me.OemMinus = value
			Case Windows.Forms.Keys.OemPeriod : Me.OemPeriod = value
			Case Windows.Forms.Keys.Oem2 : Me.Oem2 = value : Me.OemQuestion = value
			Case Windows.Forms.Keys.Oem3 : Me.Oem3 = value : Me.Oemtilde = value
			Case Windows.Forms.Keys.Oem4 : Me.Oem4 = value : Me.OemOpenBrackets = value
			Case Windows.Forms.Keys.OemPipe : Me.OemPipe = value : Me.Oem5 = value
			Case Windows.Forms.Keys.OemCloseBrackets : Me.OemCloseBrackets = value : Me.Oem6 = value
			Case Windows.Forms.Keys.OemQuotes : Me.OemQuotes = value : Me.Oem7 = value
			Case Windows.Forms.Keys.Oem8 : Me.Oem8 = value
			' Oem102 and OemBackslash are one number, so both fields are written.
			Case Windows.Forms.Keys.Oem102 : Me.Oem102 = value : Me.OemBackslash = value
			Case Windows.Forms.Keys.ProcessKey : Me.ProcessKey = value
			Case Windows.Forms.Keys.Packet : Me.Packet = value
			Case Windows.Forms.Keys.Attn : Me.Attn = value
			Case Windows.Forms.Keys.Crsel : Me.Crsel = value
			Case Windows.Forms.Keys.Exsel : Me.Exsel = value
			Case Windows.Forms.Keys.EraseEof : Me.EraseEof = value
			Case Windows.Forms.Keys.Play : Me.Play = value
			Case Windows.Forms.Keys.Zoom : Me.Zoom = value
			Case Windows.Forms.Keys.NoName : Me.NoName = value
			Case Windows.Forms.Keys.Pa1 : Me.Pa1 = value
			Case Windows.Forms.Keys.OemClear : Me.OemClear = value
			' These last five values match only when passed exactly. A letter combined with a
			' modifier bit matches neither the letter's Case nor any of these.
			Case Windows.Forms.Keys.KeyCode : Me.KeyCode = value
			Case Windows.Forms.Keys.Shift : Me.Shift = value
			Case Windows.Forms.Keys.Control : Me.Control = value
			Case Windows.Forms.Keys.Alt : Me.Alt = value
			Case Windows.Forms.Keys.Modifiers : Me.Modifiers = value
		End Select



	End Sub
End Structure
