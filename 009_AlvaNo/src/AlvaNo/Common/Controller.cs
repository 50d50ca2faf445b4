using System;
using System.Windows.Forms;
using Zennelia.API;
using Grid = C1.Win.C1FlexGrid;


namespace AlvaNo.Common {
   /// <summary>Implements a Controller layer between the GridView / Panel and the DataView</summary>
   public class Controller : IConnect {
      internal bool _active, _modified;         // Control state
      internal Type typeDragProgram = typeof(ListView.SelectedListViewItemCollection);
      internal ViewPage _viewPage;              // Reference to ViewPage containing view
      
      /// <summary>Constructs a Controller and connects it to a Viewpage</summary>
      /// <param name="viewPage">Reference to the ViewPage contains view</param>
      public Controller(ViewPage viewPage) {
         _viewPage = viewPage;
         if (_viewPage != null) _viewPage.Controller = this;
         _active = false;
      }

      /// <summary>Implements when a Controller is selected</summary>
      public virtual void Open() {}

      /// <summary>Implements on closing a Controller</summary>
      public virtual void Close() {}

      /// <summary>Reference to parent ViewPage</summary>
      public ViewPage ViewPage {get {return _viewPage;}}
   
      /// <summary>Reference to the static MainFrame</summary>
      public static MainFrame MainFrame {get {return AlvaNo.Common.ViewPage.MainFrame;}}

      /// <summary>Reads / sets the activity of the Controller</summary>
      public virtual bool Active {get {return _active;} set {_active = value;}}
   
      /// <summary>Reads / sets the modification of the Controller</summary>
      public virtual bool Modified {get {return _modified;} set {_modified = value;}}

      /// <summary>Reference to parent ViewManager</summary>
      public ViewManager ViewManager {get {return _viewPage.ViewManager;}}

   }
}
