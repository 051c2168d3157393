' Module fragment of shared helpers. Label/value pairs display by their label, and a list of
' tie-break criteria round-trips through a comma-separated integer string, with each criterion
' mapped to ChargerChaîne text. A second list gathers tie-break details and renders them as
' multi-line text with bold values. Other helpers wrap WebClient for synchronous or callback-based
' GET and POST, turn grid filter expressions into DataSet where clauses, and save or restore only
' a grid's format rules as an XML layout fragment. Localizer subclasses replace selected
' DevExpress strings with application strings and otherwise fall back to the base text.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports DevExpress.XtraEditors.Controls

Partial Public Module ModCommun

	<Obfuscation(Exclude:=True)>
	Public Class ChainePlusVal
		Public Sub New(libellé As String, valeur As Integer)
			Me.libellé = libellé
			Me.valeur = valeur
		End Sub
		''' <summary>
		''' Returning libellé means any list or combo holding these objects shows the label, while
		''' valeur travels with the item.
		''' </summary>
		Public Overrides Function ToString() As String
			Return libellé
		End Function
		Public Property libellé As String
		Public Property valeur As Integer
	End Class
	Public Class ChainePlusValComparer
		Implements IComparer(Of ChainePlusVal)

		''' <summary>
		''' Orders by libellé using the VB string operators, so the project's Option Compare setting
		''' decides case sensitivity. Equal labels give 0 whatever valeur holds.
		''' </summary>
		Public Function Compare(x As ChainePlusVal, y As ChainePlusVal) As Integer Implements IComparer(Of ChainePlusVal).Compare
			Dim r As Integer = 0
			If x.libellé < y.libellé Then
				Return -1
			ElseIf x.libellé > y.libellé Then
				Return 1
			Else
				Return 0
			End If
		End Function
	End Class

	<Obfuscation(Exclude:=True)>
	Public Class ChainePlusChaine
		Public Sub New(libellé As String, valeur As String)
			Me.libellé = libellé
			Me.valeur = valeur
		End Sub
		''' <summary>
		''' The display text is libellé, as in ChainePlusVal, but here the attached value is a
		''' string.
		''' </summary>
		Public Overrides Function ToString() As String
			Return libellé
		End Function
		Public Property libellé As String
		Public Property valeur As String
	End Class

	''' <summary>
	''' Order matters: the order of Add calls is the order written by ToListeSvg and rebuilt by
	''' FromListeSvg.
	''' </summary>
	Public Class TCritèresDépartagementClassement
		Inherits List(Of eCritèresDépartagementClassement)

		Private NbRangsAConsidérerPourNbPlaces As Integer = 1

		''' <summary>
		''' Writes the underlying integer of each criterion, comma-separated with no spaces. For
		''' example, two criteria whose values are 3 and 0 give "3,0", and an empty list gives "".
		''' </summary>
		Public Function ToListeSvg() As String
			Dim s As String = ""
			For Each i As eCritèresDépartagementClassement In Me
				s &= IIf(s.Length = 0, "", ",").ToString & CInt(i)
			Next
			Return s
		End Function
		''' <summary>
		''' Clear runs first, so the result replaces the current content instead of appending to it.
		''' Nothing or a blank string leaves the list empty.
		''' </summary>
		Public Sub FromListeSvg(s As String)
			Clear()
			If s Is Nothing OrElse s.Trim.Length = 0 Then Exit Sub
			' "3,0" yields two criteria. Any non-numeric piece makes CInt throw, including the
			' empty piece left by a trailing comma. CType accepts integers that match no enum
			' member without any check.
			For Each e In s.Split(New Char() {","c})
				Add(CType(CInt(e), eCritèresDépartagementClassement))
			Next
		End Sub
		''' <summary>
		''' A criterion not listed here yields "", and TInfoDépartagement.ToString then shows only
		''' the separator and the bold value.
		''' </summary>
		Public Overloads Shared Function GetLibelléCritèreDépartagement(critère As eCritèresDépartagementClassement) As String
			Select Case critère
				Case eCritèresDépartagementClassement.meilleurTempsAuTour : Return ChargerChaîne(3129)
				Case eCritèresDépartagementClassement.nombreDeXièmePlacesAuxParEquipesPourGénéral : Return ChargerChaîne(3130)
				Case eCritèresDépartagementClassement.rangDuDernierPrisEnCompte : Return ChargerChaîne(3131)
				Case eCritèresDépartagementClassement.rangDuPremier : Return ChargerChaîne(3132)
				Case eCritèresDépartagementClassement.sommeRangs : Return ChargerChaîne(3133)
				Case eCritèresDépartagementClassement.sommeTemps : Return ChargerChaîne(3168)
				Case eCritèresDépartagementClassement.tempsPassageDernierTour : Return ChargerChaîne(3179)
				Case eCritèresDépartagementClassement.placeAuClassementDeLEtape : Return ChargerChaîne(3184)
				Case eCritèresDépartagementClassement.placeAuClassementGénéral : Return ChargerChaîne(3185)
				Case eCritèresDépartagementClassement.nbVictoiresEtapes : Return ChargerChaîne(3186)
				Case eCritèresDépartagementClassement.nbPremièresPlacesSprintsInter : Return ChargerChaîne(3187)
				Case eCritèresDépartagementClassement.centièmesDeSeconde : Return ChargerChaîne(3188)
				Case eCritèresDépartagementClassement.nbEtapesTerminées : Return ChargerChaîne(3191)
				Case Else
					Return ""
			End Select
		End Function

	End Class

	Public Class TinfoCritèresDépartegementsUtilisés
		Inherits List(Of TInfoDépartagement)

		''' <summary>
		''' Duplicates are judged on the pair (critère, indexComplémentaire) only. valeur is
		''' ignored, so the first entry added for a pair is kept and later ones are dropped.
		''' </summary>
		Public Sub AjoutSiPasDéjàPrésent(info As TInfoDépartagement)
			For Each i In Me
				If i.critère = info.critère AndAlso i.indexComplémentaire = info.indexComplémentaire Then
					Exit Sub
				End If
			Next
			Add(info)
		End Sub

		''' <summary>
		''' Adjacent entries with the same criterion merge onto one line. For example, (A,"3"),
		''' (A,"5"), (B,"1") give "labelA: &lt;b&gt;3&lt;/b&gt;; &lt;b&gt;5&lt;/b&gt;", then CRLF,
		''' then "labelB: &lt;b&gt;1&lt;/b&gt;". A criterion that reappears after a different one
		''' starts a new line.
		''' </summary>
		Public Overrides Function ToString() As String
			If Count = 0 Then
				Return ""
			End If
			Dim s As String = ""
			' Starting at -1 makes the first entry always take the full-label branch, provided no
			' criterion has the value -1.
			Dim précédent As Integer = -1
			For Each i In Me
				If i.critère = précédent Then
					s &= "; <b>" & i.valeur & "</b>"
				Else
					s &= IIf(s.Length > 0, vbCrLf, "").ToString & i.ToString
				End If
				précédent = i.critère
			Next
			Return s
		End Function
	End Class
	''' <summary>
	''' valeur is display text inserted between bold tags. indexComplémentaire is compared only by
	''' AjoutSiPasDéjàPrésent, to tell apart entries of the same criterion.
	''' </summary>
	Public Structure TInfoDépartagement
		Public critère As eCritèresDépartagementClassement
		Public valeur As String
		Public indexComplémentaire As Integer
		Public Overrides Function ToString() As String
			Return TCritèresDépartagementClassement.GetLibelléCritèreDépartagement(critère) & DeuxPoints & "<b>" & valeur & "</b>"
		End Function
	End Structure

	''' <summary>
	''' Makes a POST when dataPOST is set and a GET otherwise. Each is synchronous, returning the
	''' body, unless its callback is given. In that case the async call starts, "" is returned at
	''' once, and the result arrives only in the handler. With muet at its default of True, errors
	''' are swallowed and "" is returned, so an error cannot be told from an empty body.
	''' </summary>
	Public Function TéléchargerChaîne(adresse As String, Optional muet As Boolean = True, Optional login As String = "", Optional mdp As String = "", Optional callback As DownloadStringCompletedEventHandler = Nothing, Optional encodage As System.Text.Encoding = Nothing, Optional tokensOAuth As String() = Nothing, Optional dataPOST As Collections.Specialized.NameValueCollection = Nothing, Optional callbackPOST As UploadValuesCompletedEventHandler = Nothing, Optional headers As String = Nothing) As String
		Try
			Net.ServicePointManager.Expect100Continue = True
			' ServicePointManager settings are process-wide, so every later connection in the
			' process is also held to TLS 1.2.
			Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
			Dim wc As New Net.WebClient()
			If login IsNot Nothing AndAlso login.Length > 0 Then
				wc.Credentials = New Net.NetworkCredential(login, mdp)
			End If
			' The encoding decodes both the DownloadString result and the POST response bytes.
			If encodage IsNot Nothing Then
				wc.Encoding = encodage
			End If
			wc.Headers.Add("user-agent", " Mozilla/5.0 (Windows NT 6.1; WOW64; rv:25.0) Gecko/20100101 Firefox/25.0")
			' headers is a CRLF-separated block of "Name: value" lines, and blank lines are
			' skipped. A line that WebHeaderCollection cannot parse throws, which the Try handles
			' like any other failure.
			If headers IsNot Nothing AndAlso headers.Length > 0 Then
				For Each uneHeader As String In Split(headers, vbCrLf)
					If uneHeader.Trim.Length > 0 Then
						wc.Headers.Add(uneHeader)
					End If
				Next
			End If

			If dataPOST IsNot Nothing Then
				If callbackPOST Is Nothing Then
					' The dataPOST pairs go out as form data, and the response bytes are decoded
					' with wc.Encoding.
					Return wc.Encoding.GetString(wc.UploadValues(adresse, dataPOST))
				Else
					If tokensOAuth IsNot Nothing Then
					Else
						AddHandler wc.UploadValuesCompleted, callbackPOST
						wc.UploadValuesAsync(New Uri(adresse), dataPOST)
					End If
					Return ""
				End If
			End If

			' An async GET falls through to the final return, so the caller gets "".
			If callback Is Nothing Then
				Return wc.DownloadString(adresse)
			Else
				If tokensOAuth IsNot Nothing Then
				Else
					AddHandler wc.DownloadStringCompleted, callback
					wc.DownloadStringAsync(New Uri(adresse))
				End If
			End If
		Catch ex As Exception
			If Not muet Then
				Throw ex
			End If
		End Try
		' Reached only after an async start or a swallowed error. Synchronous successes have
		' already returned.
		Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
		Return ""
	End Function

	''' <summary>
	''' Converts DevExpress criteria syntax into the syntax of DataTable.Select. A filter that
	''' TryParse cannot read, or any failure during conversion, returns the input unchanged. The
	''' Replace sets the LIKE operator to lower case.
	''' </summary>
	Public Function GetFiltreGrilleOKPourSelectTable(filtre As String) As String
		Try
			Dim flt As DevExpress.Data.Filtering.CriteriaOperator = DevExpress.Data.Filtering.CriteriaOperator.TryParse(filtre)
			If flt Is Nothing Then
				Return filtre
			End If
			Return DevExpress.Data.Filtering.CriteriaToWhereClauseHelper.GetDataSetWhere(flt).Replace(" liKE ", " like ")
		Catch ex As Exception
			Return filtre
		End Try
	End Function

	Public Sub AjoutConditionETSurFiltre(ByRef filtre As String, condition As String)
		' For example, "a=1" with "b=2" gives "(a=1) and  (b=2)", and an empty filtre gives "
		' (b=2)". A filtre of Nothing throws on .Length.
		filtre = IIf(filtre.Length > 0, "(" & filtre & ") and ", "").ToString & " (" & condition & ")"
	End Sub

	''' <summary>
	''' Percent-encodes control characters below 32, except tab, plus DEL, using two lowercase hex
	''' digits. For example, CR (13) becomes "%0d". Every other character is copied as is.
	''' </summary>
	Public Function HeaderNameOrValueEncode(headerString As String) As String
		If IsNullEmpty(headerString) Then
			Return headerString
		End If
		Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder
		For i As Integer = 0 To headerString.Length - 1
			Dim asciiValue As Integer = Asc(headerString(i))

			If asciiValue < 32 AndAlso asciiValue <> 9 _
					OrElse asciiValue = 127 Then
				' control char -- percent encode it
				builder.Append(String.Format("%{0:x2}", asciiValue))
			Else
				builder.Append(headerString(i))
			End If
		Next
		Return builder.ToString()
	End Function

	''' <summary>
	''' Retourne una chaine contenant les critères de mise en forme de la grille sous la forme d'un fragment de layout qui peut-être sauvegardé ou restauré
	''' </summary>
	Public Function GridViewFormatConditionsAsLayoutSvg(grille As DevExpress.XtraGrid.Views.Grid.GridView) As String
		' Nothing means "no rules to save", and it is also what any failure below returns.
		If grille.FormatRules.Count = 0 Then
			Return Nothing
		End If
		Try
			' Disabling every other stored option leaves format rules as the only content of the
			' saved layout. These option values stay set on the grid after the call.
			grille.OptionsLayout.StoreAllOptions = False
			grille.OptionsLayout.StoreAppearance = False
			grille.OptionsLayout.StoreDataSettings = False
			grille.OptionsLayout.Columns.StoreLayout = False
			grille.OptionsLayout.Columns.StoreAllOptions = False
			grille.OptionsLayout.Columns.StoreAppearance = False
			grille.OptionsLayout.StoreFormatRules = True
			Dim ms As New MemoryStream
			grille.SaveLayoutToStream(ms)
			' The stream must be rewound, or XmlDocument.Load would start reading at its end.
			ms.Seek(0, SeekOrigin.Begin)
			Dim doc As New Xml.XmlDocument
			doc.Load(ms)
			' If no FormatRules property is found, noeud is Nothing, OuterXml throws, and the
			' Catch returns Nothing.
			Dim noeud As Xml.XmlNode = doc.SelectSingleNode("//property[@name='FormatRules']")

			Return noeud.OuterXml
		Catch ex As Exception
			Return Nothing
		End Try
	End Function
	''' <summary>
	''' Wraps the fragment from GridViewFormatConditionsAsLayoutSvg in a root XtraSerializer element
	''' to form a complete layout document. It writes that document to a fixed file name in the temp
	''' folder, overwriting it on each call, and restores from it.
	''' </summary>
	Public Sub GridViewFormatConditionsRestoreFromLayoutSvg(grille As DevExpress.XtraGrid.Views.Grid.GridView, layout As String)
		'layout est de la forme <property name="FormatRules"><value>... * n ...</value></property>
		Dim nomComplet As String = Path.Combine(Path.GetTempPath, "lyt.tmp")
		System.IO.File.WriteAllText(nomComplet, "<XtraSerializer version=""1.0"" application=""View"">" & layout & "</XtraSerializer>")
		With grille
			' These are the same option settings as when saving, so the restore applies the format
			' rules and leaves columns, appearance and data settings alone.
			.OptionsLayout.StoreAllOptions = False
			.OptionsLayout.StoreAppearance = False
			.OptionsLayout.StoreDataSettings = False
			.OptionsLayout.Columns.StoreLayout = False
			.OptionsLayout.Columns.StoreAllOptions = False
			.OptionsLayout.Columns.StoreAppearance = False
			.OptionsLayout.StoreFormatRules = True
			.RestoreLayoutFromXml(nomComplet)
			.OptionsView.ColumnAutoWidth = False
		End With
	End Sub


	''' <summary>
	''' Listed ids return ChargerChaîne text. An empty or unassigned result, as for 91, 71, 72 and
	''' 78, falls back to the base string. Only id 84 returns a blank on purpose.
	''' </summary>
	Public Class DevExpressXtraGridLocalizer
		Inherits DevExpress.XtraGrid.Localization.GridLocalizer

		Public Overrides Function GetLocalizedString(id As DevExpress.XtraGrid.Localization.GridStringId) As String
			Dim libellé As String = Nothing
			Select Case id
				Case 84 : Return ""
				Case 8 : libellé = ChargerChaîne(364)
				Case 9 : libellé = ChargerChaîne(365)
				Case 7 : libellé = ChargerChaîne(356) & "..."
				Case 6 : libellé = ChargerChaîne(363)
				Case 90 : libellé = ChargerChaîne(362)
				Case 33 : libellé = ChargerChaîne(361)
				Case 34 : libellé = ChargerChaîne(360)
				Case 70 : libellé = ChargerChaîne(359)
				Case 68 : libellé = ChargerChaîne(358)
				Case 69 : libellé = ChargerChaîne(357)
				Case 17 : libellé = ChargerChaîne(110)
				Case 98 : libellé = ChargerChaîne(110)
				Case 99 : libellé = ChargerChaîne(119)
				Case 11 : libellé = ChargerChaîne(356)
				Case 14 : libellé = ChargerChaîne(111)
				Case 97 : libellé = ChargerChaîne(111)
				Case 100 : libellé = ChargerChaîne(5011)
				Case 10 : libellé = ChargerChaîne(356)
				Case 12 : libellé = ChargerChaîne(310)
				Case 13 : libellé = ChargerChaîne(311)
				Case 37 : libellé = ChargerChaîne(354)
				Case 38 : libellé = ChargerChaîne(355)
				Case 78 : libellé = ""
				Case 39 : libellé = ChargerChaîne(2940) & "..."
				Case 2 : libellé = ChargerChaîne(2940)
				Case 41 : libellé = ChargerChaîne(349)
				Case 44 : libellé = ChargerChaîne(350)
				Case 43 : libellé = ChargerChaîne(351)
				Case 92 : libellé = ChargerChaîne(353)
				Case 5 : libellé = ChargerChaîne(352)
				Case 16 : libellé = ChargerChaîne(348)
				Case 175 : libellé = ChargerChaîne(341)
				Case 191 : libellé = ChargerChaîne(378)
				Case 174 : libellé = ChargerChaîne(381)
				Case 91
				Case 71
				Case 72
				Case Else
					Return MyBase.GetLocalizedString(id)
			End Select
			' Setting libellé to "" is not the same as returning "": it leads to the base text,
			' not to an empty caption.
			If libellé IsNot Nothing AndAlso libellé.Length > 0 Then Return libellé Else Return MyBase.GetLocalizedString(id)
		End Function
	End Class

	Public Class DevExpressXtraEditLocalizer
		Inherits DevExpress.XtraEditors.Controls.Localizer

		''' <summary>
		''' Follows the same pattern as the grid localizer. Ids 3, 4 and 5 return "" directly, while
		''' 23 and 123 set "" and so fall back to the base text. Ids 108 and 135 use fixed literals
		''' instead of loaded strings.
		''' </summary>
		Public Overrides Function GetLocalizedString(id As StringId) As String
			Dim libellé As String = Nothing
			Select Case id
				Case 23 : libellé = ""
				Case 3 : Return ""
				Case 5 : Return ""
				Case 4 : Return ""
				Case 83 : libellé = ChargerChaîne(310)
				Case 86 : libellé = ChargerChaîne(311)
				Case 85 : libellé = ChargerChaîne(313)
				Case 84 : libellé = ChargerChaîne(312)
				Case 97 : libellé = ChargerChaîne(314)
				Case 96 : libellé = ChargerChaîne(315)
				Case 93 : libellé = ChargerChaîne(316)
				Case 94 : libellé = ChargerChaîne(317)
				Case 95 : libellé = ChargerChaîne(318)
				Case 100 : libellé = ChargerChaîne(319)
				Case 101 : libellé = ChargerChaîne(320)
				Case 107 : libellé = ChargerChaîne(321)
				Case 102 : libellé = ChargerChaîne(322)
				Case 104 : libellé = ChargerChaîne(323)
				Case 89 : libellé = ChargerChaîne(324)
				Case 91 : libellé = ChargerChaîne(325)
				Case 76 : libellé = ChargerChaîne(328)
				Case 75 : libellé = ChargerChaîne(329)
				Case 77 : libellé = ChargerChaîne(330)
				Case 78 : libellé = ChargerChaîne(117)
				Case 79 : libellé = ChargerChaîne(331)
				Case 74 : libellé = ChargerChaîne(110)
				Case 11 : libellé = ChargerChaîne(110)
				Case 10 : libellé = ChargerChaîne(111)
				Case 1 : libellé = ChargerChaîne(332)
				Case 68 : libellé = ChargerChaîne(333)
				Case 69 : libellé = ChargerChaîne(334)
				Case 123 : libellé = ""
				Case 116 : libellé = ChargerChaîne(335)
				Case 88 : libellé = ChargerChaîne(336)
				Case 111 : libellé = ChargerChaîne(337)
				Case 108 : libellé = "<?>"
				Case 106 : libellé = ChargerChaîne(338)
				Case 87 : libellé = ChargerChaîne(340)
				Case 103 : libellé = ChargerChaîne(370)
				Case 2 : libellé = ChargerChaîne(10104)
				Case 105 : libellé = ChargerChaîne(345)
				Case 92 : libellé = ChargerChaîne(344)
				Case 117 : libellé = ChargerChaîne(117)
				Case 121
				Case 122
				Case 135 : libellé = "="
				Case 129 : libellé = ChargerChaîne(369)
				Case 147 : libellé = ChargerChaîne(340)
				Case 112 : libellé = ChargerChaîne(310)
				Case 113 : libellé = ChargerChaîne(368)
				Case 90 : libellé = ChargerChaîne(310)
				Case 119 : libellé = ChargerChaîne(343)
				Case 114 : libellé = ChargerChaîne(367)
				Case 46
				Case 47
				Case 48
				Case 37
				Case 39
				Case 120 : libellé = ChargerChaîne(335)
				Case 9 : libellé = ChargerChaîne(341)
				Case 8 : libellé = ChargerChaîne(342)
				Case 59 : libellé = ChargerChaîne(2805)
				Case 58
				Case 124 : libellé = ChargerChaîne(310)
				Case 125 : libellé = ChargerChaîne(311)
				Case 6 : libellé = ChargerChaîne(378)
				Case 137
				Case 139
				Case 140 : libellé = ChargerChaîne(322)
				Case 697 : libellé = ChargerChaîne(380)
				Case 82 : libellé = "(" & ChargerChaîne(331) & ")"
				Case 99 : libellé = ChargerChaîne(346)
				Case 98 : libellé = ChargerChaîne(347)
				Case 689
				Case 690
				Case 699
				Case Else
					Return MyBase.GetLocalizedString(id)
			End Select
			' Any listed id left without a value, such as 121 or 689, takes the base text.
			Return If(libellé IsNot Nothing AndAlso libellé.Length > 0, libellé, MyBase.GetLocalizedString(id))
		End Function
	End Class

	Public Class DevExpressXtraBarsLocalizer
		Inherits DevExpress.XtraBars.Localization.BarLocalizer

		''' <summary>
		''' Unlike the other two localizers, there is no empty check here, so an empty ChargerChaîne
		''' result is shown as is.
		''' </summary>
		Public Overrides Function GetLocalizedString(id As DevExpress.XtraBars.Localization.BarString) As String
			Select Case id
				Case 24 : Return ChargerChaîne(2509)
				Case 23 : Return ChargerChaîne(2510)
				Case 25 : Return ChargerChaîne(2511)
				Case 22 : Return ChargerChaîne(2512)
				Case 21 : Return ChargerChaîne(2513)
				Case Else
					Return MyBase.GetLocalizedString(id)
			End Select
		End Function
	End Class

End Module
