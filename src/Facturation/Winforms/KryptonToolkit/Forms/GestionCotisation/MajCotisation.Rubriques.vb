' Builds the navigation entries of the cotisation update form from the billing-item code of a
' decompte mode. Each call to MajRubrique registers the same three fixed entries (billed third
' party, cancellation, editions) through ProcessRubrique, then at most one more entry chosen by
' modeDecompte.ValRef. For four codes (FIAS, FIGD, FIFD, FIIP) the choice also depends on the
' selection mode of the current cotisation's type, read from the shared _Cotisation field. Every
' registration passes a code, a short label, a long description, a ListItemType, a visibility
' flag, three further flags and a PanelType, so each entry is tied to both a list item and a
' detail panel.
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Objets.RefFacturation
Imports Lordaren.Facturation.Objets.Cotisation

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
	Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
	Implements IMajCotisationForm

#Region "Gestion des rubriques"
	''' <summary>
	''' modeDecompte must not be Nothing, because its ValRef is read for the Select. _Cotisation and
	''' its TypeCotisation must also be set before the call, because they are read for every code.
	''' bVisible reaches only the code-specific entry; the three fixed entries always pass True in
	''' that slot, and all three pass False and True in the next two flags.
	''' </summary>
	Private Sub MajRubrique(ByVal modeDecompte As Facturation.Objets.RefFacturationDivers, ByVal bVisible As Boolean)

		' Menu "Adresse"
		ProcessRubrique("X1", "Tiers factur�", "Coordonn�es du tiers factur�", _
		ListItemType.AdresseTiers, True, False, True, PanelType.AdresseTiers, False)

		' Menu "Annulation"
		ProcessRubrique("X2", "Annulation", "Annulation de cette cotisation", _
		ListItemType.Annulation, True, False, True, PanelType.Annulation, False)

		' Menu "Editions"
		ProcessRubrique("X3", "Editions", "Liste des �ditions relatives � cette cotisation", _
		ListItemType.Editions, True, False, True, PanelType.Editions, False)

		' This is read before the Select even though only FIAS, FIGD, FIFD and FIIP use it, so an
		' unset _Cotisation throws for any code, not only for those four.
		Dim codeModeSelection As String = _Cotisation.TypeCotisation.CodeModeSelection

		' Only one branch runs, and a ValRef that matches no Case adds nothing beyond the three
		' fixed entries. For example, ValRef "LBAS" adds one entry with
		' ListItemType.LB_NombreBovinsGdsPartAsda shown in PanelType.LivreBovins.
		Select Case modeDecompte.ValRef

			' The LB* codes all open PanelType.LivreBovins. Each passes True then False after
			' bVisible, except LBAS and LBGD, which pass True twice.
			Case "LB"
				ProcessRubrique("LB", "Cot. IPG", _
							"Cotisation I.P.G � la date fin du livre des bovins", _
							ListItemType.LB_NombreBovins, bVisible, True, False, PanelType.LivreBovins, False)

			Case "LBHC"
				ProcessRubrique("LBHC", "Cot. IPG (Hors CL)", _
							"Cotisation I.P.G � la date fin du livre des bovins (Hors CL)", _
							ListItemType.LB_NombreBovinsHCL, bVisible, True, False, PanelType.LivreBovins, False)

			Case "LBCL"
				ProcessRubrique("LBCL", "Cot. IPG (CL)", _
							"Cotisation I.P.G � la date fin du livre des bovins (CL)", _
							ListItemType.LB_NombreBovinsCL, bVisible, True, False, PanelType.LivreBovins, False)

			Case "LBAS"
				ProcessRubrique("LBAS", "Cot. GDS (Part ASDA)", _
							"Cotisation G.D.S � la date fin du livre des bovins (Part ASDA)", _
							ListItemType.LB_NombreBovinsGdsPartAsda, bVisible, True, True, PanelType.LivreBovins, False)

			Case "LBGD"
				ProcessRubrique("LBGD", "Cot. GDS (Part GDS)", _
							"Cotisation G.D.S � la date fin du livre des bovins (Part GDS)", _
							ListItemType.LB_NombreBovinsGdsPartGds, bVisible, True, True, PanelType.LivreBovins, False)

			Case "LBFD"
				ProcessRubrique("LBFD", "Cot. GDS (Part FDSEA)", _
							"Cotisation G.D.S � la date fin du livre des bovins (Part FDSEA)", _
							ListItemType.LB_NombreBovinsGdsPartFdsea, bVisible, True, False, PanelType.LivreBovins, False)

			Case "LBCS"
				ProcessRubrique("LBCS", "Cot. GDS (Part Caisse Sol.)", _
							"Cotisation G.D.S � la date fin du livre des bovins (Part Caisse Sol)", _
							ListItemType.LB_NombreBovinsGdsPartCaisseSolidarite, bVisible, True, False, PanelType.LivreBovins, False)

			Case "LBC2"
				ProcessRubrique("LBC2", "Cot. GDS (Part Caisse Sol. 2)", _
							"Cotisation G.D.S � la date fin du livre des bovins (Part Caisse Sol 2)", _
							ListItemType.LB_NombreBovinsGdsPartCaisseSolidarite2, bVisible, True, False, PanelType.LivreBovins, False)

			' The code and label are the same under both selection modes; only the description,
			' ListItemType and panel change. "LB" gives LB_ForPartAsda with LivreBovins and "SQ"
			' gives SQ_ForPartAsda with SuiviAPCA. Any other selection-mode value registers no
			' entry for this code.
			Case "FIAS"
				Select Case codeModeSelection
					Case "LB"
						ProcessRubrique("FIAS", "Cot. Forfait. (Part ASDA)", _
									"Cotisation forfaitaire � la date fin du livre des bovins (Part ASDA)", _
									ListItemType.LB_ForPartAsda, bVisible, True, True, PanelType.LivreBovins, False)
					Case "SQ"
						ProcessRubrique("FIAS", "Cot. Forfait. (Part ASDA)", _
									"Cotisation forfaitaire avec moyenne Suivi APCA (Part ASDA)", _
									ListItemType.SQ_ForPartAsda, bVisible, True, True, PanelType.SuiviAPCA, False)
				End Select

			' Same two-way split as FIAS: LB_ForPartGds with LivreBovins, or SQ_ForPartGds with
			' SuiviAPCA; other modes add nothing.
			Case "FIGD"
				Select Case codeModeSelection
					Case "LB"
						ProcessRubrique("FIGD", "Cot. Forfait. (Part GDS)", _
									"Cotisation forfaitaire � la date fin du livre des bovins (Part GDS)", _
									ListItemType.LB_ForPartGds, bVisible, True, True, PanelType.LivreBovins, False)
					Case "SQ"
						ProcessRubrique("FIGD", "Cot. Forfait. (Part GDS)", _
									"Cotisation forfaitaire avec moyenne Suivi APCA (Part GDS)", _
									ListItemType.SQ_ForPartGds, bVisible, True, True, PanelType.SuiviAPCA, False)
				End Select

			' Same split again, but this code passes False as the second flag after bVisible,
			' where FIAS and FIGD pass True.
			Case "FIFD"
				Select Case codeModeSelection
					Case "LB"
						ProcessRubrique("FIFD", "Cot. Forfait. (Part FDSEA)", _
									"Cotisation forfaitaire � la date fin du livre des bovins (Part FDSEA)", _
									ListItemType.LB_ForPartFdsea, bVisible, True, False, PanelType.LivreBovins, False)
					Case "SQ"
						ProcessRubrique("FIFD", "Cot. Forfait. (Part FDSEA)", _
									"Cotisation forfaitaire avec moyenne Suivi APCA (Part FDSEA)", _
									ListItemType.SQ_ForPartFdsea, bVisible, True, False, PanelType.SuiviAPCA, False)
				End Select

			' Unlike FIAS, FIGD, FIFD and FIIP, this code ignores the selection mode and always
			' uses the LivreBovins variant.
			Case "FICS"
				ProcessRubrique("FICS", "Cot. Forfait. (Part Caisse Sol.)", _
							"Cotisation forfaitaire � la date fin du livre des bovins (Part Caisse Sol)", _
							ListItemType.LB_ForPartCaisseSolidarite, bVisible, True, False, PanelType.LivreBovins, False)

			' Also ignores the selection mode and always registers the LivreBovins variant.
			Case "FIED"
				ProcessRubrique("FIED", "Cot. Forfait. (Part EDE)", _
							 "Cotisation forfaitaire � la date fin du livre des bovins (Part EDE)", _
							ListItemType.LB_ForPartEde, bVisible, True, True, PanelType.LivreBovins, False)

			' Under "LB" this gives LB_ForIpg with LivreBovins, and under "SQ" it gives SQ_ForIpg
			' with SuiviAPCA. Other modes register nothing.
			Case "FIIP"
				Select Case codeModeSelection
					Case "LB"
						ProcessRubrique("FIIP", "Cot. IPG Forfait.", _
									"Cotisation IPG forfaitaire � la date fin du livre des bovins", _
									ListItemType.LB_ForIpg, bVisible, True, True, PanelType.LivreBovins, False)
					Case "SQ"
						ProcessRubrique("FIIP", "Cot. IPG Forfait.", _
									"Cotisation IPG forfaitaire avec moyenne Suivi APCA", _
									ListItemType.SQ_ForIpg, bVisible, True, True, PanelType.SuiviAPCA, False)
				End Select

			' Although the description refers to the livre des bovins, this entry opens
			' PanelType.StatNotifs, the panel also used by SQRE and SMVT.
			Case "LBRE"
				ProcessRubrique("LBRE", "Remise IPG (Notif. elect.)", _
							"Remise cotisation pour notification �lectronique (� la date fin du livre des bovins)", _
							ListItemType.LB_NombreBovinsRemiseNotifElec, bVisible, True, False, PanelType.StatNotifs, False)

			Case "REMI"
				ProcessRubrique("REMI", "Remise exceptionnelle", "Remise exceptionnelle", _
							   ListItemType.RemiseExceptionnelle, bVisible, True, False, PanelType.Remise, False)

			Case "REBO"
				ProcessRubrique("REBO", "Remboursement N98", "Remboursement exceptionnel - Boucles N98", _
							   ListItemType.RemboursementStockN98, bVisible, True, False, PanelType.RemboursementStockN98, False)

			' The C.V.O codes (CVOB, FIBF, CVOO, CIOR, CIOE, CVOC, CICR, CICE, FIRT, FIOF, CVOV)
			' are the only ones that pass True as the last argument.
			Case "CVOB"
				ProcessRubrique("CVOB", "C.V.O Bovins", "C.V.O Bovins", _
							   ListItemType.CvoBovins, bVisible, True, True, PanelType.CvoBovins, True)

			Case "FIBF"
				ProcessRubrique("FIBF", "C.V.O Bovins - Forfait", "Forfait C.V.O Bovins", _
							   ListItemType.CvoForfaitBovins, bVisible, True, True, PanelType.CvoForfaitBovins, True)

			Case "FIOC"
				ProcessRubrique("FIOC", "Forfait Elevage", "Forfait �levage Ovins/Caprins", _
							   ListItemType.ForfaitElevageOC, bVisible, True, False, PanelType.ForfaitElevageOC, False)

			Case "CVOO"
				ProcessRubrique("CVOO", "C.V.O Ovins", "C.V.O Ovins", _
							   ListItemType.CvoOvins, bVisible, True, True, PanelType.CvoOvins, True)

			' CIOR and CIOE reuse PanelType.CvoOvins with CVOO, so three list items share one
			' panel type.
			Case "CIOR"
				ProcessRubrique("CIOR", "C.V.O Ovins Repro.", "C.V.O Ovins Repro.", _
							   ListItemType.CieOvinsReproducteurs, bVisible, True, True, PanelType.CvoOvins, True)

			Case "CIOE"
				ProcessRubrique("CIOE", "C.V.O Ovins Engr.", "C.V.O Ovins Engr.", _
							   ListItemType.CieOvinsEngraisses, bVisible, True, True, PanelType.CvoOvins, True)

			Case "CVOC"
				ProcessRubrique("CVOC", "C.V.O Caprins", "C.V.O Caprins", _
							   ListItemType.CvoCaprins, bVisible, True, True, PanelType.CvoCaprins, True)

			' CICR and CICE reuse PanelType.CvoCaprins with CVOC.
			Case "CICR"
				ProcessRubrique("CICR", "C.V.O Caprins Repro.", "C.V.O Caprins Repro.", _
							   ListItemType.CieCaprinsReproducteurs, bVisible, True, True, PanelType.CvoCaprins, True)

			Case "CICE"
				ProcessRubrique("CICE", "C.V.O Caprins Engr.", "C.V.O Caprins Engr.", _
							   ListItemType.CieCaprinsEngraisses, bVisible, True, True, PanelType.CvoCaprins, True)

			' FIRT and FIOF have the same short label "C.V.O Forfait". They are told apart only by
			' their descriptions, ListItemTypes and panels (CvoForfaitOC against
			' CvoForfaitOC_2015).
			Case "FIRT"
				ProcessRubrique("FIRT", "C.V.O Forfait", "C.V.O Forfaitaire - Absence de recensement", _
							   ListItemType.CvoForfaitOC, bVisible, True, True, PanelType.CvoForfaitOC, True)

			Case "FIOF"
				ProcessRubrique("FIOF", "C.V.O Forfait", "C.V.O Forfaitaire", _
							   ListItemType.CvoForfaitOC_2015, bVisible, True, True, PanelType.CvoForfaitOC_2015, True)

			' The SQ* entries all open PanelType.SuiviAPCA and pass True then False after
			' bVisible.
			Case "SQ"
				ProcessRubrique("SQ", "Cot. IPG", _
							"Cotisation I.P.G avec moyenne Suivi APCA", _
							ListItemType.SQ_NombreBovins, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQAS"
				ProcessRubrique("SQAS", "Cot. GDS (Part ASDA)", _
							"Cotisation G.D.S avec moyenne Suivi APCA (Part ASDA)", _
							ListItemType.SQ_NombreBovinsGdsPartAsda, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQGD"
				ProcessRubrique("SQGD", "Cot. GDS (Part GDS)", _
							"Cotisation G.D.S avec moyenne Suivi APCA (Part GDS)", _
							ListItemType.SQ_NombreBovinsGdsPartGds, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQFD"
				ProcessRubrique("SQFD", "Cot. GDS (Part FDSEA)", _
							"Cotisation G.D.S avec moyenne Suivi APCA (Part FDSEA)", _
							ListItemType.SQ_NombreBovinsGdsPartFdsea, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQCS"
				ProcessRubrique("SQCS", "Cot. GDS (Part Caisse Sol.)", _
							"Cotisation G.D.S avec moyenne Suivi APCA (Part Caisse de Solidarit�)", _
							ListItemType.SQ_NombreBovinsGdsPartCaisseSolidarite, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQC2"
				ProcessRubrique("SQC2", "Cot. GDS (Part Caisse Sol. 2)", _
							"Cotisation G.D.S avec moyenne Suivi APCA (Part Caisse de Solidarit� 2)", _
							ListItemType.SQ_NombreBovinsGdsPartCaisseSolidarite2, bVisible, True, False, PanelType.SuiviAPCA, False)

			' The SQGA, SQFM and SQCD shares follow the same SuiviAPCA pattern as the other SQ*
			' codes.
			Case "SQGA"
				ProcessRubrique("SQGA", "Cot. GDS (GDS/ASDA/Recherche)", "Cotisation G.D.S avec moyenne Suivi APCA (GDS/ASDA/Recherche)", _
							ListItemType.SQ_NombreBovinsGdsPartGdsAsdaRecherche, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQFM"
				ProcessRubrique("SQFM", "Cot. GDS (FMSE)", "Cotisation G.D.S avec moyenne Suivi APCA (FMSE)", _
							ListItemType.SQ_NombreBovinsGdsPartFMSE, bVisible, True, False, PanelType.SuiviAPCA, False)

			' The doubled quotes put literal quote characters around Coup dur in both the label
			' and the description.
			Case "SQCD"
				ProcessRubrique("SQCD", "Cot. GDS (Caisse ""Coup dur"")", "Cotisation G.D.S avec moyenne Suivi APCA (Caisse ""Coup dur"")", _
							ListItemType.SQ_NombreBovinsGdsPartCaisseCoupDur, bVisible, True, False, PanelType.SuiviAPCA, False)

			' SQRE is the SuiviAPCA counterpart of LBRE and likewise opens StatNotifs rather than
			' SuiviAPCA.
			Case "SQRE"
				ProcessRubrique("SQRE", "Remise IPG (Notif. elect.)", _
							"Remise cotisation pour notification �lectronique", _
							ListItemType.SQ_NombreBovinsRemiseNotifElec, bVisible, True, False, PanelType.StatNotifs, False)

			Case "FIEL"
				ProcessRubrique("FIEL", "Forfait Notif. Elect.", "Forfait Notification Electronique - Acc�s � la Base", _
							   ListItemType.ForfaitNotifElectronique, bVisible, True, False, PanelType.ForfaitNotifElectronique, False)

			Case "FICP"
				ProcessRubrique("FICP", "Cotisation CPB", "Cotisation Annuelle C.P.B", _
							   ListItemType.CotisationCPB, bVisible, True, False, PanelType.CotisationCPB, False)

			Case "VXCP"
				ProcessRubrique("VXCP", "Naissances CPB", "Veaux soumis � la CPB (Ann�e N-1)", _
							   ListItemType.NaissancesCPB, bVisible, True, False, PanelType.NaissancesCPB, False)

			Case "DOOC"
				ProcessRubrique("DOOC", "Documents circulation", "Documents de circulation", _
							   ListItemType.DocCircOC, bVisible, True, False, PanelType.DocCirOC, False)

			' FIEB and FIBG share the same label text and PanelType.ForfaitElevageBovins; only the
			' description and ListItemType differ.
			Case "FIEB"
				ProcessRubrique("FIEB", "Forfait �levage", "Forfait �levage Bovin", _
							   ListItemType.ForfaitElevageBovin, bVisible, True, False, PanelType.ForfaitElevageBovins, False)

			Case "FIBG"
				ProcessRubrique("FIBG", "Forfait �levage", "Forfait �levage Bovin - G.D.S", _
							   ListItemType.ForfaitElevageBovinGDS, bVisible, True, False, PanelType.ForfaitElevageBovins, False)

			' FIVO is the one forfait-élevage code that passes True twice after bVisible.
			Case "FIVO"
				ProcessRubrique("FIVO", "Forfait �levage", "Forfait �levage - Frais de gestion A.T.M Avicole", _
							   ListItemType.ForfaitElevageVolaille, bVisible, True, True, PanelType.ForfaitElevageVolailles, False)

			' CVOV is the only code-specific entry that passes False as the first flag after
			' bVisible; every other Case passes True there.
			Case "CVOV"
				ProcessRubrique("CVOV", "C.V.O Volailles", "C.V.O Volailles", _
							   ListItemType.CvoVolaille, bVisible, False, False, PanelType.CvoVolailles, True)

			Case "CDVO"
				ProcessRubrique("CDVO", "Volailles - Coup Dur", "Volailles - Caisse 'Coup dur'", _
							   ListItemType.VolailleCaisseCoupDur, bVisible, True, False, PanelType.CaisseCoupDurVolailles, False)

			' OCFM and OCGD both open PanelType.RecensementOC and differ only in code, texts and
			' ListItemType.
			Case "OCFM"
				ProcessRubrique("OCFM", "Ovi./Cap. - Part FMSE", "Ovins/Caprins - Part F.M.S.E", _
							   ListItemType.OC_PartFmse, bVisible, True, False, PanelType.RecensementOC, False)

			Case "OCGD"
				ProcessRubrique("OCGD", "Ovi./Cap. - Part GDS", "Ovins/Caprins - Part G.D.S", _
							   ListItemType.OC_PartGds, bVisible, True, False, PanelType.RecensementOC, False)

			' FIOG shares PanelType.ForfaitElevageOC with FIOC.
			Case "FIOG"
				ProcessRubrique("FIOG", "Forfait Elevage", "Forfait �levage Ovins/Caprins - G.D.S", _
							   ListItemType.ForfaitElevageOcGds, bVisible, True, False, PanelType.ForfaitElevageOC, False)

			' SQAV, SQAJ and SQAX give the ASDA share as three separate codes, green, yellow and
			' combined, all using SuiviAPCA.
			Case "SQAV"
				ProcessRubrique("SQAV", "Cot. GDS (Part ASDA Verte)", "Cotisation G.D.S avec moyenne Suivi APCA (Part ASDA Verte)", _
							   ListItemType.SQ_NombreBovinsGdsPartAsdaVerte, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQAJ"
				ProcessRubrique("SQAJ", "Cot. GDS (Part ASDA Jaune)", "Cotisation G.D.S avec moyenne Suivi APCA (Part ASDA Jaune)", _
							   ListItemType.SQ_NombreBovinsGdsPartAsdaJaune, bVisible, True, False, PanelType.SuiviAPCA, False)

			Case "SQAX"
				ProcessRubrique("SQAX", "Cot. GDS (Part ASDA Verte et Jaune)", "Cotisation G.D.S avec moyenne Suivi APCA (Part ASDA Verte et Jaune)", _
							   ListItemType.SQ_NombreBovinsGdsPartAsdaVerteJaune, bVisible, True, False, PanelType.SuiviAPCA, False)

			' SMVT is the third code that opens PanelType.StatNotifs.
			Case "SMVT"
				ProcessRubrique("SMVT", "Facturation mouvements", "Facturation des mouvements saisis � l'EDE", _
							   ListItemType.FactMouvements, bVisible, True, False, PanelType.StatNotifs, False)

			' BNAI bills N98 and N10 tags together under its own panel, while BN98 and BN10 each
			' have a dedicated panel.
			Case "BNAI"
				ProcessRubrique("BNAI", "Facturation boucles nais.", _
							   "Facturation boucles (N98 + N10)", ListItemType.FactBouclesNaisBovin, bVisible, True, False, PanelType.FactBouclesNaisBovin, False)

			Case "BN98"
				ProcessRubrique("BN98", "Facturation boucles N98", _
							   "Facturation boucles N98", ListItemType.FactBouclesN98, bVisible, True, False, PanelType.FactBouclesN98, False)

			Case "BN10"
				ProcessRubrique("BN10", "Facturation boucles N10", _
							   "Facturation boucles N10", ListItemType.FactBouclesN10, bVisible, True, False, PanelType.FactBouclesN10, False)

			' N10H and N10F reuse PanelType.FactBouclesN10 from BN10 and differ only by
			' ListItemType and texts.
			Case "N10H"
				ProcessRubrique("N10H", "Facturation boucles N10 HDX", _
							   "Facturation boucles N10 HDX", ListItemType.FactBouclesN10Hdx, bVisible, True, False, PanelType.FactBouclesN10, False)

			Case "N10F"
				ProcessRubrique("N10F", "Facturation boucles N10 FDX", _
							   "Facturation boucles N10 FDX", ListItemType.FactBouclesN10Fdx, bVisible, True, False, PanelType.FactBouclesN10, False)

			' BREB covers both R2 kinds under PanelType.FactBouclesR2, and BR2C and BR2E split
			' them onto separate panels.
			Case "BREB"
				ProcessRubrique("BREB", "Facturation boucles R2", _
							   "Facturation boucles R2 (Conv. + Elec.)", ListItemType.FactBouclesR2, bVisible, True, False, PanelType.FactBouclesR2, False)

			Case "BR2C"
				ProcessRubrique("BR2C", "Facturation boucles R2 Conv.", _
							   "Facturation boucles R2 conventionnelles", ListItemType.FactBouclesR2Conv, bVisible, True, False, PanelType.FactBouclesR2Conv, False)

			Case "BR2E"
				ProcessRubrique("BR2E", "Facturation boucles R2 Elec.", _
							   "Facturation boucles R2 �lectroniques", ListItemType.FactBouclesR2Elec, bVisible, True, False, PanelType.FactBouclesR2Elec, False)

			' R2EH and R2EF reuse PanelType.FactBouclesR2Elec from BR2E.
			Case "R2EH"
				ProcessRubrique("R2EH", "Facturation boucles R2 HDX", _
							   "Facturation boucles R2 HDX", ListItemType.FactBouclesR2Hdx, bVisible, True, False, PanelType.FactBouclesR2Elec, False)

			Case "R2EF"
				ProcessRubrique("R2EF", "Facturation boucles R2 FDX", _
							   "Facturation boucles R2 FDX", ListItemType.FactBouclesR2Fdx, bVisible, True, False, PanelType.FactBouclesR2Elec, False)

		End Select

	End Sub
#End Region

End Class
End Namespace
