' Declares part of the game window, a Windows Forms form: a designer-kept block of control fields
' and a set of private fields holding game and drawing state shared across the form's members.
' Several controls share a base name, with Normal, Pressed and Active (or similar) suffixes,
' alongside a control of the bare name. All fields start at their type defaults, so integers read
' zero and references read Nothing until assigned elsewhere in the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so assigning a new instance to one of these fields
    ''' moves any Handles-bound event handlers to that instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents picCountriesBrowseRight As System.Windows.Forms.PictureBox
    Friend WithEvents lblMasterPlan As System.Windows.Forms.Label
    Friend WithEvents lblMasterPlanNormal As System.Windows.Forms.Label
    Friend WithEvents lblMasterPlanPressed As System.Windows.Forms.Label
    Friend WithEvents lblMasterPlanActive As System.Windows.Forms.Label
    Friend WithEvents lblShowWorldStatus As System.Windows.Forms.Label
    Friend WithEvents lblShowWorldStatusGreenPressed As System.Windows.Forms.Label
    Friend WithEvents lblShowWorldStatusGrayPressed As System.Windows.Forms.Label
    Friend WithEvents lblShowWorldStatusGrayNormal As System.Windows.Forms.Label
    Friend WithEvents lblShowWorldStatusGreenNormal As System.Windows.Forms.Label
    Friend WithEvents lblPlaceUnitsAutomatically As System.Windows.Forms.Label
    Friend WithEvents lblPlaceUnitsAutomaticallyPressed As System.Windows.Forms.Label
    Friend WithEvents lblPlaceUnitsAutomaticallyActive As System.Windows.Forms.Label
    Friend WithEvents lblPlaceUnitsAutomaticallyNormal As System.Windows.Forms.Label
    Friend WithEvents picThumbDown As System.Windows.Forms.PictureBox
    Friend WithEvents picThumbUp As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownActive As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownNormal As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpActive As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpNormal As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnitSuccessValue As System.Windows.Forms.Label
    Friend WithEvents lblUnitSuccess As System.Windows.Forms.Label
    Friend WithEvents picOUSpy As System.Windows.Forms.PictureBox
    Friend WithEvents txtRenameUnit As System.Windows.Forms.TextBox
    Friend WithEvents pnlRename As System.Windows.Forms.Panel
    Friend WithEvents lblRenameUnit As System.Windows.Forms.Label
    Friend WithEvents picCountriesBrowseLeftNormal As System.Windows.Forms.PictureBox
    Friend WithEvents picCountriesBrowseLeftPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picCountriesBrowseLeftActive As System.Windows.Forms.PictureBox
    Friend WithEvents picCountriesBrowseRightPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picCountriesBrowseRightActive As System.Windows.Forms.PictureBox
    Friend WithEvents picCountriesBrowseRightNormal As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnitNetworkValue As System.Windows.Forms.Label

#End Region

    Private _pageIndex As Integer
    Private _turnCounter As Integer
    Private _countryData As RecordSet
    ''' <summary>
    ''' Unlike the other state fields this one is Public, so code outside the class can read or
    ''' replace the selection; it is Nothing until set.
    ''' </summary>
    Public SelectedCountry As Country
    Private _board As RecordSet
    Private _dragOffset As System.Drawing.Point
    Private _pendingEntity As RecordSet
    ''' <summary>
    ''' A Single starting at 0, so any size multiplied by it before it is assigned comes out as
    ''' zero.
    ''' </summary>
    Private _scaleFactor As Single
    ''' <summary>
    ''' Graphics holds unmanaged resources and is disposable, so the code that creates the instance
    ''' stored here must also dispose of it.
    ''' </summary>
    Private _drawGraphics As System.Drawing.Graphics
    Private _scrollStep As Integer
End Class
