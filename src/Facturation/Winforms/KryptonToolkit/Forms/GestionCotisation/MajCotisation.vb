' Partial Windows form class that implements a cotisation update form interface and holds its
' per-instance state: the cotisation being processed, the selected article, a special-mode flag, a
' lock key and a mail-merge object. It also holds two collections, each with a Boolean flag
' declared beside it.
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.Elevage.Objets.Belterex
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
''' <summary>
''' Formulaire de consultation des cotisations.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("WinformsGenerator", "1.0.0.0")>
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers.IMajCotisationForm

    ''' <summary>
    ''' Reference field, so it stays Nothing until some code assigns a container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle this tab page's events through Handles clauses.
    ''' </summary>
    Friend WithEvents TabPage40 As TabPage

    ''' <summary>Cotisation Traitée.</summary>
    Dim _Cotisation As Objets.Cotisation
    ''' <summary>Article sélectionné.</summary>
    Dim _Article As CotisationArticle
    ''' <summary>Indique si le formulaire est en mode d'affichage d'une cotisation spécial (Tiers passant, hors adhérent)</summary>
    Dim _ModeSpecial As Boolean

    ''' <summary>
    ''' Kept as a field so that every member of this form instance reads the same key.
    ''' </summary>
    Dim _CotisationDataStateLockKey As Guid

    Dim _Publipostage As GallaTor.Objets.Editions.IBasePublipostage
    ''' <summary>
    ''' Boolean field, so it starts False.
    ''' </summary>
    Dim _LoadedAbosNotifElec As Boolean
    Dim _AbosNotifElec As AboNotifElecCollection
    Dim _LoadedContratCpb As Boolean
    Dim _ContratsCpb As ContratCpbCollection
End Class
End Namespace
