Imports System.Windows.Forms
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' View contract driven by StockInventorySummaryPresenter. The presenter calls BindData, SetFocus
''' and SetCursor while loading and saving, so implementations must be ready for those calls.
''' </summary>
Public Interface IStockInventorySummary

   Sub BindData()

   Sub SetFocus()

   Sub BindData(ByVal guid As System.Guid)

   ReadOnly Property CurrentAdjustment() As cFIStockStateAdjustment

   Sub MakeReadOnly(ByVal value As Boolean)

   Sub SetCursor(ByVal theCursor As Cursor)

   ' Some pages get loaded during view initialization.  This causes a problem because
   ' SavePerformed property gets evaluated when it is called from the base class
   ' during controller setup, before BindData() has executed and set savePerformed.
   '   PrepareToSave is called from the Presenter.Save() method to hit the savePerformed
   ' property of the page before the base class executes
   '
   Sub PrepareToSave()

End Interface
