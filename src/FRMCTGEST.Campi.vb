Imports Bn__std

Partial Public Class FRMCTGEST
    Inherits FRM__CHIL

#Region " Campi "
	'------------------------------------------------------------
	Public WithEvents pnGest As NTSPanel
	''' <summary>
	''' Declaring these fields WithEvents means any handler with a Handles clause on them is
	''' attached to whatever instance the field holds. Assigning a new object moves those handlers
	''' to it and detaches them from the old one.
	''' </summary>
	Public WithEvents NtsBarManager1 As NTSBarManager
	''' <summary>
	''' Each field below stays Nothing until code assigns an instance, so reading a member through
	''' it before then throws a NullReferenceException; any code touching the toolbar must run after
	''' these fields are filled.
	''' </summary>
	Public WithEvents tlbMain As NTSBar
	Public WithEvents tlbNuovo As NTSBarButtonItem
	Public WithEvents tlbApri As NTSBarButtonItem
	Public WithEvents tlbCancella As NTSBarButtonItem
	Public WithEvents tlbSalva As NTSBarButtonItem
	Public WithEvents tlbEsci As NTSBarButtonItem
	Public WithEvents tlbGuida As NTSBarButtonItem
	''' <summary>
	''' These four dock controls are the form edges where the DevExpress bar manager can dock its
	''' bars.
	''' </summary>
	Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Public WithEvents tlbZoom As NTSBarButtonItem
	Public WithEvents tlbRipristina As NTSBarButtonItem
	Public WithEvents tlbGeneraXml As NTSBarButtonItem
	Public WithEvents tlbGeneraPdf As NTSBarButtonItem
	Public WithEvents pnRighe As NTSPanel
	Public WithEvents pnTestate As NTSPanel
	''' <summary>
	''' The grid columns fall into two prefixed groups, ctt_ and ctr_, and the groups are
	''' interleaved rather than contiguous, so code that picks columns should go by prefix, not by
	''' declaration position.
	''' </summary>
	Public WithEvents ctt_annoimp As NTSGridColumn
	Public WithEvents ctt_pariva As NTSGridColumn
	Public WithEvents ctt_parivacontroll As NTSGridColumn
	Public WithEvents ctt_ultmese As NTSGridColumn
	Public WithEvents ctt_liqgruppo As NTSGridColumn
	Public WithEvents ctt_codfisdich As NTSGridColumn
	Public WithEvents ctt_codcarica As NTSGridColumn
	Public WithEvents ctt_codfissoc As NTSGridColumn
	Public WithEvents ctt_firmadich As NTSGridColumn
	Public WithEvents ctt_codfisinter As NTSGridColumn
	Public WithEvents ctr_subforn As NTSGridColumn
	Public WithEvents ctr_eventiecc As NTSGridColumn
	Public WithEvents ctr_totoperatt As NTSGridColumn
	Public WithEvents ctr_totoperpass As NTSGridColumn
	''' <summary>
	''' This run of ctt_ columns follows ctr_totoperpass, a second ctt_ block after the first one
	''' ended at ctt_codfisinter.
	''' </summary>
	Public WithEvents ctt_imppres As NTSGridColumn
	Public WithEvents ctt_dataimp As NTSGridColumn
	Public WithEvents ctt_firmainter As NTSGridColumn
	Public WithEvents ctt_idsoftware As NTSGridColumn
	''' <summary>
	''' The ctr_ columns resume here and continue to ctr_impcred.
	''' </summary>
	Public WithEvents ctr_ivaesig As NTSGridColumn
	Public WithEvents ctr_ivadetr As NTSGridColumn
	Public WithEvents ctr_ivadovuta As NTSGridColumn
	Public WithEvents ctr_ivacred As NTSGridColumn
	Public WithEvents ctr_debprec As NTSGridColumn
	Public WithEvents ctr_credprec As NTSGridColumn
	Public WithEvents ctr_credannoprec As NTSGridColumn
	Public WithEvents ctr_versautoue As NTSGridColumn
	Public WithEvents ctr_credimposta As NTSGridColumn
	Public WithEvents ctr_interdov As NTSGridColumn
	Public WithEvents ctr_accdov As NTSGridColumn
	Public WithEvents ctr_impvers As NTSGridColumn
	Public WithEvents ctr_impcred As NTSGridColumn
	''' <summary>
	''' pnFill and pnTop are declared apart from pnGest, pnRighe and pnTestate; declaration order
	''' has no effect at run time, so nesting among the panels depends only on how they are added to
	''' one another.
	''' </summary>
	Public WithEvents pnFill As NTSPanel
	Public WithEvents pnTop As NTSPanel
	Public WithEvents lbAnno As NTSLabel
	''' <summary>
	''' tlbRecordCancella and tlbRecordRipristina are declared apart from the other toolbar items,
	''' but like them they are Public and can be read or replaced by any code holding the form.
	''' </summary>
	Public WithEvents tlbRecordCancella As NTSBarButtonItem
	''' <summary>
	''' edCtt_descr and lbCtt_descr form a text box and label pair sharing the Ctt_descr suffix.
	''' </summary>
	Public WithEvents edCtt_descr As NTSTextBoxStr
	Public WithEvents lbCtt_descr As NTSLabel
	Public WithEvents tlbRecordRipristina As NTSBarButtonItem
	'------------------------------------------------------------
#End Region

End Class
