Partial Class XtraMainUI
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabManager = New DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(Me.components)
        Me.BarDockingCtrl = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.BarMangerMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar()
        Me.BarSubMasters = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnComEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnComDiv = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnAcount = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnAcountOptnal = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem82 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem25 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem22 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem21 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem26 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem23 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem24 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem27 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem28 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem29 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem32 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem33 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem34 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem35 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem36 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem37 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem38 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem39 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem30 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem40 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem41 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem42 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem43 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem11 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem12 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem13 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem45 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem14 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem46 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem47 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem15 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem16 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem53 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem48 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem28 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem55 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem56 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem50 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem49 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem51 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem52 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem17 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem18 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem19 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem57 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem54 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem20 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem24 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem21 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem23 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem22 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem25 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem26 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem27 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem58 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem59 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem29 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem30 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem31 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem32 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem33 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem34 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem60 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem36 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem37 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem38 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem39 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem40 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem41 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem42 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem105 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem62 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem63 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem43 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem44 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem45 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem46 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem47 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem54 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem48 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem49 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem50 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem51 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem52 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem53 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem65 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem66 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem55 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem67 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem68 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem64 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem69 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem56 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem80 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem78 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem79 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem70 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem71 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem72 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem73 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem77 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem74 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem75 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem76 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem58 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem59 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem60 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem65 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem62 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem63 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem66 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem92 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem93 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem76 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem77 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem67 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem68 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem69 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem70 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem71 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem72 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem75 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem73 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem74 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem81 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem90 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem96 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem97 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem98 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem84 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem85 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem85 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem86 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem86 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem87 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem88 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem89 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem90 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem91 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem87 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem88 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem89 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem94 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem99 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem92 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem102 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem104 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem103 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem95 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem91 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem100 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem101 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem93 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem110 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem111 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem98 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem118 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem119 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem120 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem112 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem113 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem100 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem121 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem122 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem123 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem124 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem125 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem99 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem126 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem127 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem129 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem128 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem115 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem116 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem130 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem114 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem131 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem135 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem132 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem133 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem134 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem136 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem137 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem94 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem138 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem139 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem101 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem142 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem144 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem143 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem145 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem140 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem157 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem158 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem141 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem156 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem147 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem149 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem148 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem154 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem155 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem159 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem150 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem151 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem153 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem152 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMdiChildrenListItem1 = New DevExpress.XtraBars.BarMdiChildrenListItem()
        Me.BarSubItem96 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem160 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem162 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem163 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem165 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem161 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem164 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem166 = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarLinkContainerItem1 = New DevExpress.XtraBars.BarLinkContainerItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem44 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem35 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem61 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem57 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem61 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem64 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem81 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem82 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem78 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem79 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem80 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem83 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem83 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem84 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem95 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem97 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem106 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem107 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem108 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem109 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem117 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem146 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem102 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem167 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem168 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem169 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.TabManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarDockingCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarMangerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabManager
        '
        Me.TabManager.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabManager.Appearance.Options.UseFont = True
        Me.TabManager.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabManager.AppearancePage.Header.Options.UseFont = True
        Me.TabManager.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabManager.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TabManager.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabManager.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TabManager.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabManager.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TabManager.AppearancePage.PageClient.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabManager.AppearancePage.PageClient.Options.UseFont = True
        Me.TabManager.CloseTabOnMiddleClick = DevExpress.XtraTabbedMdi.CloseTabOnMiddleClick.OnMouseUp
        Me.TabManager.Controller = Me.BarDockingCtrl
        Me.TabManager.FloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabManager.FloatOnDrag = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabManager.MdiParent = Me
        '
        'BarDockingCtrl
        '
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Disabled.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Hovered.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Normal.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.BarAppearance.Pressed.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.Dock.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.Dock.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.ItemsFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Disabled.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Hovered.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Normal.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.MainMenuAppearance.Pressed.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Disabled.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Hovered.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Normal.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.StatusBarAppearance.Pressed.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Disabled.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Hovered.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Normal.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.AppearanceMenu.Pressed.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.HeaderItemAppearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.HeaderItemAppearance.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.MenuBar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.MenuBar.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.MenuCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.MenuCaption.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.SideStrip.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.SideStrip.Options.UseFont = True
        Me.BarDockingCtrl.AppearancesBar.SubMenu.SideStripNonRecent.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarDockingCtrl.AppearancesBar.SubMenu.SideStripNonRecent.Options.UseFont = True
        '
        'BarMangerMain
        '
        Me.BarMangerMain.AllowCustomization = False
        Me.BarMangerMain.AllowHtmlText = True
        Me.BarMangerMain.AllowQuickCustomization = False
        Me.BarMangerMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain, Me.Bar2})
        Me.BarMangerMain.CloseButtonAffectAllTabs = False
        Me.BarMangerMain.Controller = Me.BarDockingCtrl
        Me.BarMangerMain.DockControls.Add(Me.barDockControlTop)
        Me.BarMangerMain.DockControls.Add(Me.barDockControlBottom)
        Me.BarMangerMain.DockControls.Add(Me.barDockControlLeft)
        Me.BarMangerMain.DockControls.Add(Me.barDockControlRight)
        Me.BarMangerMain.DockWindowTabFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarMangerMain.Form = Me
        Me.BarMangerMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubMasters, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarLinkContainerItem1, Me.BarToggleSwitchItem1, Me.BarSubItem2, Me.BarBtnComEdit, Me.BarBtnComDiv, Me.BarSubItem3, Me.BarBtnAcount, Me.BarBtnAcountOptnal, Me.BarStaticItem1, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem8, Me.BarSubItem1, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarSubItem4, Me.BarButtonItem12, Me.BarButtonItem13, Me.BarButtonItem14, Me.BarSubItem5, Me.BarButtonItem15, Me.BarButtonItem16, Me.BarButtonItem17, Me.BarButtonItem18, Me.BarSubItem6, Me.BarButtonItem19, Me.BarButtonItem20, Me.BarButtonItem21, Me.BarButtonItem22, Me.BarButtonItem23, Me.BarButtonItem24, Me.BarButtonItem25, Me.BarButtonItem26, Me.BarSubItem7, Me.BarSubItem8, Me.BarButtonItem27, Me.BarButtonItem28, Me.BarButtonItem29, Me.BarButtonItem30, Me.BarSubItem9, Me.BarButtonItem31, Me.BarButtonItem32, Me.BarButtonItem33, Me.BarButtonItem34, Me.BarButtonItem35, Me.BarButtonItem36, Me.BarButtonItem37, Me.BarButtonItem38, Me.BarButtonItem39, Me.BarButtonItem40, Me.BarSubItem10, Me.BarButtonItem41, Me.BarButtonItem42, Me.BarButtonItem43, Me.BarSubItem11, Me.BarSubItem12, Me.BarButtonItem44, Me.BarSubItem13, Me.BarButtonItem45, Me.BarSubItem14, Me.BarButtonItem46, Me.BarButtonItem47, Me.BarSubItem15, Me.BarSubItem16, Me.BarButtonItem48, Me.BarButtonItem49, Me.BarButtonItem50, Me.BarButtonItem51, Me.BarButtonItem52, Me.BarButtonItem53, Me.BarSubItem17, Me.BarSubItem18, Me.BarSubItem19, Me.BarButtonItem54, Me.BarSubItem20, Me.BarSubItem21, Me.BarSubItem22, Me.BarSubItem23, Me.BarSubItem24, Me.BarSubItem25, Me.BarSubItem26, Me.BarSubItem27, Me.BarSubItem28, Me.BarButtonItem55, Me.BarButtonItem56, Me.BarButtonItem57, Me.BarButtonItem58, Me.BarButtonItem59, Me.BarSubItem29, Me.BarSubItem30, Me.BarSubItem31, Me.BarSubItem32, Me.BarSubItem33, Me.BarSubItem34, Me.BarSubItem35, Me.BarButtonItem60, Me.BarSubItem36, Me.BarButtonItem61, Me.BarSubItem37, Me.BarSubItem38, Me.BarSubItem39, Me.BarSubItem40, Me.BarSubItem41, Me.BarSubItem42, Me.BarButtonItem62, Me.BarButtonItem63, Me.BarSubItem43, Me.BarSubItem44, Me.BarSubItem45, Me.BarSubItem46, Me.BarSubItem47, Me.BarSubItem48, Me.BarSubItem49, Me.BarSubItem50, Me.BarSubItem51, Me.BarSubItem52, Me.BarSubItem53, Me.BarSubItem54, Me.BarButtonItem64, Me.BarButtonItem65, Me.BarButtonItem66, Me.BarSubItem55, Me.BarButtonItem67, Me.BarButtonItem68, Me.BarButtonItem69, Me.BarSubItem56, Me.BarButtonItem70, Me.BarButtonItem71, Me.BarButtonItem72, Me.BarButtonItem73, Me.BarSubItem57, Me.BarButtonItem74, Me.BarButtonItem75, Me.BarButtonItem76, Me.BarButtonItem77, Me.BarButtonItem78, Me.BarButtonItem79, Me.BarButtonItem80, Me.BarSubItem58, Me.BarSubItem59, Me.BarSubItem60, Me.BarSubItem61, Me.BarSubItem62, Me.BarSubItem63, Me.BarSubItem64, Me.BarSubItem65, Me.BarSubItem66, Me.BarSubItem67, Me.BarSubItem68, Me.BarButtonItem81, Me.BarSubItem69, Me.BarSubItem70, Me.BarSubItem71, Me.BarSubItem72, Me.BarSubItem73, Me.BarSubItem74, Me.BarSubItem75, Me.BarButtonItem82, Me.BarSubItem76, Me.BarSubItem77, Me.BarSubItem78, Me.BarSubItem79, Me.BarSubItem80, Me.BarSubItem81, Me.BarSubItem82, Me.BarSubItem83, Me.BarButtonItem83, Me.BarButtonItem84, Me.BarSubItem84, Me.BarButtonItem85, Me.BarSubItem85, Me.BarSubItem86, Me.BarButtonItem86, Me.BarButtonItem87, Me.BarButtonItem88, Me.BarButtonItem89, Me.BarButtonItem90, Me.BarButtonItem91, Me.BarSubItem87, Me.BarSubItem88, Me.BarSubItem89, Me.BarButtonItem92, Me.BarButtonItem93, Me.BarButtonItem94, Me.BarButtonItem95, Me.BarSubItem90, Me.BarButtonItem96, Me.BarButtonItem97, Me.BarButtonItem98, Me.BarButtonItem99, Me.BarSubItem91, Me.BarButtonItem100, Me.BarButtonItem101, Me.BarSubItem92, Me.BarButtonItem102, Me.BarButtonItem103, Me.BarButtonItem104, Me.BarSubItem93, Me.BarSubItem94, Me.BarSubItem95, Me.BarMdiChildrenListItem1, Me.BarSubItem96, Me.BarButtonItem105, Me.BarSubItem97, Me.BarButtonItem106, Me.BarButtonItem107, Me.BarButtonItem108, Me.BarButtonItem109, Me.BarButtonItem110, Me.BarButtonItem111, Me.BarButtonItem112, Me.BarButtonItem113, Me.BarButtonItem114, Me.BarButtonItem115, Me.BarButtonItem116, Me.BarButtonItem117, Me.BarSubItem98, Me.BarButtonItem118, Me.BarButtonItem119, Me.BarButtonItem120, Me.BarSubItem99, Me.BarSubItem100, Me.BarButtonItem121, Me.BarButtonItem122, Me.BarButtonItem123, Me.BarButtonItem124, Me.BarButtonItem125, Me.BarButtonItem126, Me.BarButtonItem127, Me.BarButtonItem128, Me.BarButtonItem129, Me.BarButtonItem130, Me.BarButtonItem131, Me.BarButtonItem132, Me.BarButtonItem133, Me.BarButtonItem134, Me.BarButtonItem135, Me.BarButtonItem136, Me.BarButtonItem137, Me.BarButtonItem138, Me.BarButtonItem139, Me.BarButtonItem140, Me.BarButtonItem141, Me.BarSubItem101, Me.BarButtonItem142, Me.BarButtonItem143, Me.BarButtonItem144, Me.BarButtonItem145, Me.BarButtonItem146, Me.BarButtonItem147, Me.BarButtonItem148, Me.BarButtonItem149, Me.BarButtonItem150, Me.BarButtonItem151, Me.BarButtonItem152, Me.BarButtonItem153, Me.BarButtonItem154, Me.BarButtonItem155, Me.BarButtonItem156, Me.BarButtonItem157, Me.BarButtonItem158, Me.BarButtonItem159, Me.BarButtonItem160, Me.BarButtonItem161, Me.BarButtonItem162, Me.BarButtonItem163, Me.BarButtonItem164, Me.BarButtonItem165, Me.BarButtonItem166, Me.BarSubItem102, Me.BarButtonItem167, Me.BarButtonItem168, Me.BarButtonItem169})
        Me.BarMangerMain.MainMenu = Me.BarMain
        Me.BarMangerMain.MaxItemId = 287
        Me.BarMangerMain.StatusBar = Me.Bar2
        Me.BarMangerMain.UseF10KeyForMenu = False
        '
        'BarMain
        '
        Me.BarMain.BarName = "BarMain"
        Me.BarMain.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubMasters), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem29), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem43), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem56), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem59), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem84), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem93), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem94), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMdiChildrenListItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem96)})
        Me.BarMain.OptionsBar.MultiLine = True
        Me.BarMain.OptionsBar.UseWholeRow = True
        Me.BarMain.Text = "BarMain"
        '
        'BarSubMasters
        '
        Me.BarSubMasters.Caption = "&Masters"
        Me.BarSubMasters.Id = 7
        Me.BarSubMasters.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem11), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem30), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem40, True)})
        Me.BarSubMasters.MultiColumn = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubMasters.Name = "BarSubMasters"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Create Menus"
        Me.BarButtonItem11.Id = 28
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Company"
        Me.BarSubItem2.Id = 12
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnComEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnComDiv)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarBtnComEdit
        '
        Me.BarBtnComEdit.Caption = "Edit"
        Me.BarBtnComEdit.Id = 13
        Me.BarBtnComEdit.Name = "BarBtnComEdit"
        '
        'BarBtnComDiv
        '
        Me.BarBtnComDiv.Caption = "Add Divisions"
        Me.BarBtnComDiv.Id = 14
        Me.BarBtnComDiv.Name = "BarBtnComDiv"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Accounts"
        Me.BarSubItem3.Id = 15
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnAcount), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnAcountOptnal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem7), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem82, True)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarBtnAcount
        '
        Me.BarBtnAcount.Caption = "Account"
        Me.BarBtnAcount.Id = 16
        Me.BarBtnAcount.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.BarBtnAcount.Name = "BarBtnAcount"
        '
        'BarBtnAcountOptnal
        '
        Me.BarBtnAcountOptnal.Caption = "Optional Data"
        Me.BarBtnAcountOptnal.Id = 17
        Me.BarBtnAcountOptnal.Name = "BarBtnAcountOptnal"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Browse"
        Me.BarButtonItem5.Id = 21
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Opening Balance"
        Me.BarButtonItem3.Id = 19
        Me.BarButtonItem3.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "TDS Limit"
        Me.BarButtonItem4.Id = 20
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Purchaser"
        Me.BarButtonItem6.Id = 22
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Set Purchaser"
        Me.BarButtonItem7.Id = 23
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Change Purchaser"
        Me.BarButtonItem8.Id = 24
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarSubItem82
        '
        Me.BarSubItem82.Caption = "Print Master"
        Me.BarSubItem82.Id = 178
        Me.BarSubItem82.Name = "BarSubItem82"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Account Group"
        Me.BarSubItem1.Id = 25
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem9), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem10)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Group"
        Me.BarButtonItem9.Id = 26
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "Group Scheduler"
        Me.BarButtonItem10.Id = 27
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Products"
        Me.BarSubItem6.Id = 38
        Me.BarSubItem6.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem25), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem20), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem22), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem21, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem26), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem23, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem24), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7, True)})
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'BarButtonItem19
        '
        Me.BarButtonItem19.Caption = "New"
        Me.BarButtonItem19.Id = 39
        Me.BarButtonItem19.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.BarButtonItem19.Name = "BarButtonItem19"
        '
        'BarButtonItem25
        '
        Me.BarButtonItem25.Caption = "Detail Master"
        Me.BarButtonItem25.Id = 45
        Me.BarButtonItem25.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.BarButtonItem25.Name = "BarButtonItem25"
        '
        'BarButtonItem20
        '
        Me.BarButtonItem20.Caption = "Browse"
        Me.BarButtonItem20.Id = 40
        Me.BarButtonItem20.Name = "BarButtonItem20"
        '
        'BarButtonItem22
        '
        Me.BarButtonItem22.Caption = "Rate Level"
        Me.BarButtonItem22.Id = 42
        Me.BarButtonItem22.Name = "BarButtonItem22"
        '
        'BarButtonItem21
        '
        Me.BarButtonItem21.Caption = "Sub Groups"
        Me.BarButtonItem21.Id = 41
        Me.BarButtonItem21.Name = "BarButtonItem21"
        '
        'BarButtonItem26
        '
        Me.BarButtonItem26.Caption = "Change Groups"
        Me.BarButtonItem26.Id = 46
        Me.BarButtonItem26.Name = "BarButtonItem26"
        '
        'BarButtonItem23
        '
        Me.BarButtonItem23.Caption = "Opening Balance"
        Me.BarButtonItem23.Id = 43
        Me.BarButtonItem23.Name = "BarButtonItem23"
        '
        'BarButtonItem24
        '
        Me.BarButtonItem24.Caption = "Detail Stock Entry"
        Me.BarButtonItem24.Id = 44
        Me.BarButtonItem24.Name = "BarButtonItem24"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Print Master"
        Me.BarSubItem7.Id = 47
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "Add/Less Items"
        Me.BarSubItem5.Id = 33
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem15), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem16), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem17, True)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "New"
        Me.BarButtonItem15.Id = 34
        Me.BarButtonItem15.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.BarButtonItem15.Name = "BarButtonItem15"
        '
        'BarButtonItem16
        '
        Me.BarButtonItem16.Caption = "Browse"
        Me.BarButtonItem16.Id = 35
        Me.BarButtonItem16.Name = "BarButtonItem16"
        '
        'BarButtonItem17
        '
        Me.BarButtonItem17.Caption = "Priority Setting"
        Me.BarButtonItem17.Id = 36
        Me.BarButtonItem17.Name = "BarButtonItem17"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "Design"
        Me.BarSubItem8.Id = 48
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem27), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem28)})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'BarButtonItem27
        '
        Me.BarButtonItem27.Caption = "New"
        Me.BarButtonItem27.Id = 49
        Me.BarButtonItem27.Name = "BarButtonItem27"
        '
        'BarButtonItem28
        '
        Me.BarButtonItem28.Caption = "Print Master/Stock"
        Me.BarButtonItem28.Id = 50
        Me.BarButtonItem28.Name = "BarButtonItem28"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Bank"
        Me.BarSubItem4.Id = 29
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem29), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem13, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem14)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'BarButtonItem29
        '
        Me.BarButtonItem29.Caption = "New"
        Me.BarButtonItem29.Id = 51
        Me.BarButtonItem29.Name = "BarButtonItem29"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Cheque Book"
        Me.BarButtonItem12.Id = 30
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "Opening Reconciliation"
        Me.BarButtonItem13.Id = 31
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Reconciliation"
        Me.BarButtonItem14.Id = 32
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "Others"
        Me.BarSubItem9.Id = 53
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem31), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem32), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem33), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem34), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem35), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem36), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem37), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem38), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem39, True)})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'BarButtonItem31
        '
        Me.BarButtonItem31.Caption = "HSN/SAC"
        Me.BarButtonItem31.Id = 54
        Me.BarButtonItem31.Name = "BarButtonItem31"
        '
        'BarButtonItem32
        '
        Me.BarButtonItem32.Caption = "Transporter"
        Me.BarButtonItem32.Id = 55
        Me.BarButtonItem32.Name = "BarButtonItem32"
        '
        'BarButtonItem33
        '
        Me.BarButtonItem33.Caption = "Haste"
        Me.BarButtonItem33.Id = 56
        Me.BarButtonItem33.Name = "BarButtonItem33"
        '
        'BarButtonItem34
        '
        Me.BarButtonItem34.Caption = "Sales Man"
        Me.BarButtonItem34.Id = 57
        Me.BarButtonItem34.Name = "BarButtonItem34"
        '
        'BarButtonItem35
        '
        Me.BarButtonItem35.Caption = "Colours"
        Me.BarButtonItem35.Id = 58
        Me.BarButtonItem35.Name = "BarButtonItem35"
        '
        'BarButtonItem36
        '
        Me.BarButtonItem36.Caption = "Godown"
        Me.BarButtonItem36.Id = 59
        Me.BarButtonItem36.Name = "BarButtonItem36"
        '
        'BarButtonItem37
        '
        Me.BarButtonItem37.Caption = "Area"
        Me.BarButtonItem37.Id = 60
        Me.BarButtonItem37.Name = "BarButtonItem37"
        '
        'BarButtonItem38
        '
        Me.BarButtonItem38.Caption = "Dyeing Master"
        Me.BarButtonItem38.Id = 61
        Me.BarButtonItem38.Name = "BarButtonItem38"
        '
        'BarButtonItem39
        '
        Me.BarButtonItem39.Caption = "Party Rate Slabs"
        Me.BarButtonItem39.Id = 62
        Me.BarButtonItem39.Name = "BarButtonItem39"
        '
        'BarButtonItem30
        '
        Me.BarButtonItem30.Caption = "Catalogues"
        Me.BarButtonItem30.Id = 52
        Me.BarButtonItem30.Name = "BarButtonItem30"
        '
        'BarButtonItem40
        '
        Me.BarButtonItem40.Caption = "Exit"
        Me.BarButtonItem40.Id = 63
        Me.BarButtonItem40.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.BarButtonItem40.Name = "BarButtonItem40"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "&School"
        Me.BarSubItem10.Id = 64
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem41), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem42), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem43), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem11, True)})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'BarButtonItem41
        '
        Me.BarButtonItem41.Caption = "Student Master"
        Me.BarButtonItem41.Id = 65
        Me.BarButtonItem41.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.BarButtonItem41.Name = "BarButtonItem41"
        '
        'BarButtonItem42
        '
        Me.BarButtonItem42.Caption = "Student Promotion"
        Me.BarButtonItem42.Id = 66
        Me.BarButtonItem42.Name = "BarButtonItem42"
        '
        'BarButtonItem43
        '
        Me.BarButtonItem43.Caption = "Import Pending Fees"
        Me.BarButtonItem43.Id = 67
        Me.BarButtonItem43.Name = "BarButtonItem43"
        '
        'BarSubItem11
        '
        Me.BarSubItem11.Caption = "Fees List"
        Me.BarSubItem11.Id = 68
        Me.BarSubItem11.Name = "BarSubItem11"
        '
        'BarSubItem12
        '
        Me.BarSubItem12.Caption = "&Agency"
        Me.BarSubItem12.Id = 69
        Me.BarSubItem12.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem13), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem45), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem14), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem53), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem48, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem28), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem50), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem49, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem51), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem52), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem17, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem18), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem57), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem54, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem20), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem24, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem21), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem23), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem22), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem25), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem26), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem27), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem58, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem59)})
        Me.BarSubItem12.Name = "BarSubItem12"
        '
        'BarSubItem13
        '
        Me.BarSubItem13.Caption = "Purchase Orders"
        Me.BarSubItem13.Id = 71
        Me.BarSubItem13.Name = "BarSubItem13"
        '
        'BarButtonItem45
        '
        Me.BarButtonItem45.Caption = "Purchase"
        Me.BarButtonItem45.Id = 72
        Me.BarButtonItem45.Name = "BarButtonItem45"
        '
        'BarSubItem14
        '
        Me.BarSubItem14.Caption = "Return Goods"
        Me.BarSubItem14.Id = 73
        Me.BarSubItem14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem46), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem47), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem15, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem16)})
        Me.BarSubItem14.Name = "BarSubItem14"
        '
        'BarButtonItem46
        '
        Me.BarButtonItem46.Caption = "Purchase Return"
        Me.BarButtonItem46.Id = 74
        Me.BarButtonItem46.Name = "BarButtonItem46"
        '
        'BarButtonItem47
        '
        Me.BarButtonItem47.Caption = "RG Dispatch"
        Me.BarButtonItem47.Id = 75
        Me.BarButtonItem47.Name = "BarButtonItem47"
        '
        'BarSubItem15
        '
        Me.BarSubItem15.Caption = "RG Report"
        Me.BarSubItem15.Id = 76
        Me.BarSubItem15.Name = "BarSubItem15"
        '
        'BarSubItem16
        '
        Me.BarSubItem16.Caption = "RG/Dispatch Paid Report"
        Me.BarSubItem16.Id = 77
        Me.BarSubItem16.Name = "BarSubItem16"
        '
        'BarButtonItem53
        '
        Me.BarButtonItem53.Caption = "Multiple Terms"
        Me.BarButtonItem53.Id = 83
        Me.BarButtonItem53.Name = "BarButtonItem53"
        '
        'BarButtonItem48
        '
        Me.BarButtonItem48.Caption = "Payment"
        Me.BarButtonItem48.Id = 78
        Me.BarButtonItem48.Name = "BarButtonItem48"
        '
        'BarSubItem28
        '
        Me.BarSubItem28.Caption = "DD/RG Issue"
        Me.BarSubItem28.Id = 96
        Me.BarSubItem28.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem55), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem56)})
        Me.BarSubItem28.Name = "BarSubItem28"
        '
        'BarButtonItem55
        '
        Me.BarButtonItem55.Caption = "DD/RG Issue"
        Me.BarButtonItem55.Id = 97
        Me.BarButtonItem55.Name = "BarButtonItem55"
        '
        'BarButtonItem56
        '
        Me.BarButtonItem56.Caption = "DD/RG Issue Report"
        Me.BarButtonItem56.Id = 98
        Me.BarButtonItem56.Name = "BarButtonItem56"
        '
        'BarButtonItem50
        '
        Me.BarButtonItem50.Caption = "DD/LR Return"
        Me.BarButtonItem50.Id = 80
        Me.BarButtonItem50.Name = "BarButtonItem50"
        '
        'BarButtonItem49
        '
        Me.BarButtonItem49.Caption = "Receive Commission"
        Me.BarButtonItem49.Id = 79
        Me.BarButtonItem49.Name = "BarButtonItem49"
        '
        'BarButtonItem51
        '
        Me.BarButtonItem51.Caption = "Change Commission Rate"
        Me.BarButtonItem51.Id = 81
        Me.BarButtonItem51.Name = "BarButtonItem51"
        '
        'BarButtonItem52
        '
        Me.BarButtonItem52.Caption = "Check Commission Data Errors"
        Me.BarButtonItem52.Id = 82
        Me.BarButtonItem52.Name = "BarButtonItem52"
        '
        'BarSubItem17
        '
        Me.BarSubItem17.Caption = "Ledger of Accounts"
        Me.BarSubItem17.Id = 84
        Me.BarSubItem17.Name = "BarSubItem17"
        '
        'BarSubItem18
        '
        Me.BarSubItem18.Caption = "Register of Accounts"
        Me.BarSubItem18.Id = 85
        Me.BarSubItem18.Name = "BarSubItem18"
        '
        'BarSubItem19
        '
        Me.BarSubItem19.Caption = "Check List of Accounts"
        Me.BarSubItem19.Id = 86
        Me.BarSubItem19.Name = "BarSubItem19"
        '
        'BarButtonItem57
        '
        Me.BarButtonItem57.Caption = "Trial Balance"
        Me.BarButtonItem57.Id = 99
        Me.BarButtonItem57.Name = "BarButtonItem57"
        '
        'BarButtonItem54
        '
        Me.BarButtonItem54.Caption = "Post Register"
        Me.BarButtonItem54.Id = 87
        Me.BarButtonItem54.Name = "BarButtonItem54"
        '
        'BarSubItem20
        '
        Me.BarSubItem20.Caption = "Post Register Report"
        Me.BarSubItem20.Id = 88
        Me.BarSubItem20.Name = "BarSubItem20"
        '
        'BarSubItem24
        '
        Me.BarSubItem24.Caption = "Dispatch Report"
        Me.BarSubItem24.Id = 92
        Me.BarSubItem24.Name = "BarSubItem24"
        '
        'BarSubItem21
        '
        Me.BarSubItem21.Caption = "Payment List"
        Me.BarSubItem21.Id = 89
        Me.BarSubItem21.Name = "BarSubItem21"
        '
        'BarSubItem23
        '
        Me.BarSubItem23.Caption = "Commission List"
        Me.BarSubItem23.Id = 91
        Me.BarSubItem23.Name = "BarSubItem23"
        '
        'BarSubItem22
        '
        Me.BarSubItem22.Caption = "Outstanding List"
        Me.BarSubItem22.Id = 90
        Me.BarSubItem22.Name = "BarSubItem22"
        '
        'BarSubItem25
        '
        Me.BarSubItem25.Caption = "DD/LR Return Report"
        Me.BarSubItem25.Id = 93
        Me.BarSubItem25.Name = "BarSubItem25"
        '
        'BarSubItem26
        '
        Me.BarSubItem26.Caption = "Dealing Report"
        Me.BarSubItem26.Id = 94
        Me.BarSubItem26.Name = "BarSubItem26"
        '
        'BarSubItem27
        '
        Me.BarSubItem27.Caption = "Total Transactions"
        Me.BarSubItem27.Id = 95
        Me.BarSubItem27.Name = "BarSubItem27"
        '
        'BarButtonItem58
        '
        Me.BarButtonItem58.Caption = "Import Pending Vouchers"
        Me.BarButtonItem58.Id = 100
        Me.BarButtonItem58.Name = "BarButtonItem58"
        '
        'BarButtonItem59
        '
        Me.BarButtonItem59.Caption = "Configuration"
        Me.BarButtonItem59.Id = 101
        Me.BarButtonItem59.Name = "BarButtonItem59"
        '
        'BarSubItem29
        '
        Me.BarSubItem29.Caption = "&Transactions"
        Me.BarSubItem29.Id = 102
        Me.BarSubItem29.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem30), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem31), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem32, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem33), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem34, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem60), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem36, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem37), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem38, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem39), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem40, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem41), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem42), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem105, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem62), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem63)})
        Me.BarSubItem29.Name = "BarSubItem29"
        '
        'BarSubItem30
        '
        Me.BarSubItem30.Caption = "Purchases"
        Me.BarSubItem30.Id = 103
        Me.BarSubItem30.Name = "BarSubItem30"
        '
        'BarSubItem31
        '
        Me.BarSubItem31.Caption = "Sales"
        Me.BarSubItem31.Id = 104
        Me.BarSubItem31.Name = "BarSubItem31"
        '
        'BarSubItem32
        '
        Me.BarSubItem32.Caption = "Receipts"
        Me.BarSubItem32.Id = 105
        Me.BarSubItem32.Name = "BarSubItem32"
        '
        'BarSubItem33
        '
        Me.BarSubItem33.Caption = "Payments"
        Me.BarSubItem33.Id = 106
        Me.BarSubItem33.Name = "BarSubItem33"
        '
        'BarSubItem34
        '
        Me.BarSubItem34.Caption = "Journal"
        Me.BarSubItem34.Id = 107
        Me.BarSubItem34.Name = "BarSubItem34"
        '
        'BarButtonItem60
        '
        Me.BarButtonItem60.Caption = "Multiple Account Journal"
        Me.BarButtonItem60.Id = 109
        Me.BarButtonItem60.Name = "BarButtonItem60"
        '
        'BarSubItem36
        '
        Me.BarSubItem36.Caption = "Purchase Returns"
        Me.BarSubItem36.Id = 110
        Me.BarSubItem36.Name = "BarSubItem36"
        '
        'BarSubItem37
        '
        Me.BarSubItem37.Caption = "Sales Returns"
        Me.BarSubItem37.Id = 112
        Me.BarSubItem37.Name = "BarSubItem37"
        '
        'BarSubItem38
        '
        Me.BarSubItem38.Caption = "Debit Note"
        Me.BarSubItem38.Id = 113
        Me.BarSubItem38.Name = "BarSubItem38"
        '
        'BarSubItem39
        '
        Me.BarSubItem39.Caption = "Credit Note"
        Me.BarSubItem39.Id = 114
        Me.BarSubItem39.Name = "BarSubItem39"
        '
        'BarSubItem40
        '
        Me.BarSubItem40.Caption = "Purchase Order"
        Me.BarSubItem40.Id = 115
        Me.BarSubItem40.Name = "BarSubItem40"
        '
        'BarSubItem41
        '
        Me.BarSubItem41.Caption = "Sale Order"
        Me.BarSubItem41.Id = 116
        Me.BarSubItem41.Name = "BarSubItem41"
        '
        'BarSubItem42
        '
        Me.BarSubItem42.Caption = "Packing Slip"
        Me.BarSubItem42.Id = 117
        Me.BarSubItem42.Name = "BarSubItem42"
        '
        'BarButtonItem105
        '
        Me.BarButtonItem105.Caption = "Cheque Return"
        Me.BarButtonItem105.Enabled = False
        Me.BarButtonItem105.Id = 216
        Me.BarButtonItem105.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.BarButtonItem105.Name = "BarButtonItem105"
        Me.BarButtonItem105.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem62
        '
        Me.BarButtonItem62.Caption = "LR Entry"
        Me.BarButtonItem62.Id = 118
        Me.BarButtonItem62.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.BarButtonItem62.Name = "BarButtonItem62"
        '
        'BarButtonItem63
        '
        Me.BarButtonItem63.Caption = "Brokerage Entry"
        Me.BarButtonItem63.Id = 119
        Me.BarButtonItem63.Name = "BarButtonItem63"
        '
        'BarSubItem43
        '
        Me.BarSubItem43.Caption = "&Inventories"
        Me.BarSubItem43.Id = 120
        Me.BarSubItem43.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem44), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem45), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem46, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem47), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem54), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem48, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem49), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem50), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem51), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem52, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem53), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem65, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem66), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem55), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem67, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem68), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem64), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem69, True)})
        Me.BarSubItem43.Name = "BarSubItem43"
        '
        'BarSubItem44
        '
        Me.BarSubItem44.Caption = "Purchase"
        Me.BarSubItem44.Id = 121
        Me.BarSubItem44.Name = "BarSubItem44"
        '
        'BarSubItem45
        '
        Me.BarSubItem45.Caption = "Sale Challan"
        Me.BarSubItem45.Id = 122
        Me.BarSubItem45.Name = "BarSubItem45"
        '
        'BarSubItem46
        '
        Me.BarSubItem46.Caption = "Mill Outward"
        Me.BarSubItem46.Id = 123
        Me.BarSubItem46.Name = "BarSubItem46"
        '
        'BarSubItem47
        '
        Me.BarSubItem47.Caption = "Mill Inward"
        Me.BarSubItem47.Id = 124
        Me.BarSubItem47.Name = "BarSubItem47"
        '
        'BarSubItem54
        '
        Me.BarSubItem54.Caption = "Cutting Challan"
        Me.BarSubItem54.Id = 131
        Me.BarSubItem54.Name = "BarSubItem54"
        '
        'BarSubItem48
        '
        Me.BarSubItem48.Caption = "Handwork Outward"
        Me.BarSubItem48.Id = 125
        Me.BarSubItem48.Name = "BarSubItem48"
        '
        'BarSubItem49
        '
        Me.BarSubItem49.Caption = "Handwork Inward"
        Me.BarSubItem49.Id = 126
        Me.BarSubItem49.Name = "BarSubItem49"
        '
        'BarSubItem50
        '
        Me.BarSubItem50.Caption = "Outward"
        Me.BarSubItem50.Id = 127
        Me.BarSubItem50.Name = "BarSubItem50"
        '
        'BarSubItem51
        '
        Me.BarSubItem51.Caption = "Inward"
        Me.BarSubItem51.Id = 128
        Me.BarSubItem51.Name = "BarSubItem51"
        '
        'BarSubItem52
        '
        Me.BarSubItem52.Caption = "Production"
        Me.BarSubItem52.Id = 129
        Me.BarSubItem52.Name = "BarSubItem52"
        '
        'BarSubItem53
        '
        Me.BarSubItem53.Caption = "Consumption"
        Me.BarSubItem53.Id = 130
        Me.BarSubItem53.Name = "BarSubItem53"
        '
        'BarButtonItem65
        '
        Me.BarButtonItem65.Caption = "Yarn Porduction"
        Me.BarButtonItem65.Id = 133
        Me.BarButtonItem65.Name = "BarButtonItem65"
        '
        'BarButtonItem66
        '
        Me.BarButtonItem66.Caption = "Yarn Carton Entry"
        Me.BarButtonItem66.Id = 134
        Me.BarButtonItem66.Name = "BarButtonItem66"
        '
        'BarSubItem55
        '
        Me.BarSubItem55.Caption = "Production Report"
        Me.BarSubItem55.Id = 135
        Me.BarSubItem55.Name = "BarSubItem55"
        '
        'BarButtonItem67
        '
        Me.BarButtonItem67.Caption = "Product Stock Transfer"
        Me.BarButtonItem67.Id = 136
        Me.BarButtonItem67.Name = "BarButtonItem67"
        '
        'BarButtonItem68
        '
        Me.BarButtonItem68.Caption = "Product Stock with Jobber Details"
        Me.BarButtonItem68.Id = 137
        Me.BarButtonItem68.Name = "BarButtonItem68"
        '
        'BarButtonItem64
        '
        Me.BarButtonItem64.Caption = "Mill LOT Number Entry"
        Me.BarButtonItem64.Id = 132
        Me.BarButtonItem64.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys))
        Me.BarButtonItem64.Name = "BarButtonItem64"
        '
        'BarButtonItem69
        '
        Me.BarButtonItem69.Caption = "Design Inward"
        Me.BarButtonItem69.Id = 138
        Me.BarButtonItem69.Name = "BarButtonItem69"
        '
        'BarSubItem56
        '
        Me.BarSubItem56.Caption = "&GST"
        Me.BarSubItem56.Id = 139
        Me.BarSubItem56.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem80), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem78), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem79), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem70, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem71), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem72), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem73), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem77), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem74, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem75), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem102), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem58, True)})
        Me.BarSubItem56.Name = "BarSubItem56"
        '
        'BarButtonItem80
        '
        Me.BarButtonItem80.Caption = "GSTR-3B"
        Me.BarButtonItem80.Id = 151
        Me.BarButtonItem80.Name = "BarButtonItem80"
        '
        'BarButtonItem78
        '
        Me.BarButtonItem78.Caption = "GSTR-2A"
        Me.BarButtonItem78.Id = 149
        Me.BarButtonItem78.Name = "BarButtonItem78"
        '
        'BarButtonItem79
        '
        Me.BarButtonItem79.Caption = "GSTR-2B"
        Me.BarButtonItem79.Id = 150
        Me.BarButtonItem79.Name = "BarButtonItem79"
        '
        'BarButtonItem70
        '
        Me.BarButtonItem70.Caption = "GSTR-1 [v1.7]"
        Me.BarButtonItem70.Id = 140
        Me.BarButtonItem70.Name = "BarButtonItem70"
        '
        'BarButtonItem71
        '
        Me.BarButtonItem71.Caption = "GSTR-2"
        Me.BarButtonItem71.Id = 141
        Me.BarButtonItem71.Name = "BarButtonItem71"
        '
        'BarButtonItem72
        '
        Me.BarButtonItem72.Caption = "ITC-04"
        Me.BarButtonItem72.Id = 142
        Me.BarButtonItem72.Name = "BarButtonItem72"
        '
        'BarButtonItem73
        '
        Me.BarButtonItem73.Caption = "GSTR-9 [Utility v1.1]"
        Me.BarButtonItem73.Id = 143
        Me.BarButtonItem73.Name = "BarButtonItem73"
        '
        'BarButtonItem77
        '
        Me.BarButtonItem77.Caption = "Statement 1A  [v1.3]"
        Me.BarButtonItem77.Id = 148
        Me.BarButtonItem77.Name = "BarButtonItem77"
        '
        'BarButtonItem74
        '
        Me.BarButtonItem74.Caption = "e-Way Bill [Offline]"
        Me.BarButtonItem74.Id = 145
        Me.BarButtonItem74.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.BarButtonItem74.Name = "BarButtonItem74"
        '
        'BarButtonItem75
        '
        Me.BarButtonItem75.Caption = "e-Way Bill [Online]"
        Me.BarButtonItem75.Id = 146
        Me.BarButtonItem75.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.BarButtonItem75.Name = "BarButtonItem75"
        '
        'BarButtonItem76
        '
        Me.BarButtonItem76.Caption = "e-Invoice [Utility v1.01]"
        Me.BarButtonItem76.Id = 147
        Me.BarButtonItem76.Name = "BarButtonItem76"
        '
        'BarSubItem58
        '
        Me.BarSubItem58.Caption = "GST Register"
        Me.BarSubItem58.Id = 152
        Me.BarSubItem58.Name = "BarSubItem58"
        '
        'BarSubItem59
        '
        Me.BarSubItem59.Caption = "&Reports"
        Me.BarSubItem59.Id = 153
        Me.BarSubItem59.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem60), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem65), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem62), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem63), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem66, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem92), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem93), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem76), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem77), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem67), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem68), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem69, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem70), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem71), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem72), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem75), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem73), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem74), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem81, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem90), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem96), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem97, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem98)})
        Me.BarSubItem59.Name = "BarSubItem59"
        '
        'BarSubItem60
        '
        Me.BarSubItem60.Caption = "Ledger with Transactions"
        Me.BarSubItem60.Id = 154
        Me.BarSubItem60.Name = "BarSubItem60"
        '
        'BarSubItem65
        '
        Me.BarSubItem65.Caption = "TDS/TCS Register"
        Me.BarSubItem65.Id = 159
        Me.BarSubItem65.Name = "BarSubItem65"
        '
        'BarSubItem62
        '
        Me.BarSubItem62.Caption = "Payment Register"
        Me.BarSubItem62.Id = 156
        Me.BarSubItem62.Name = "BarSubItem62"
        '
        'BarSubItem63
        '
        Me.BarSubItem63.Caption = "Payment with Invoice Details"
        Me.BarSubItem63.Id = 157
        Me.BarSubItem63.Name = "BarSubItem63"
        '
        'BarSubItem66
        '
        Me.BarSubItem66.Caption = "Party Pending List"
        Me.BarSubItem66.Id = 160
        Me.BarSubItem66.Name = "BarSubItem66"
        '
        'BarButtonItem92
        '
        Me.BarButtonItem92.Caption = "Grey Pending List"
        Me.BarButtonItem92.Id = 195
        Me.BarButtonItem92.Name = "BarButtonItem92"
        '
        'BarButtonItem93
        '
        Me.BarButtonItem93.Caption = "Mill Pending List"
        Me.BarButtonItem93.Id = 196
        Me.BarButtonItem93.Name = "BarButtonItem93"
        '
        'BarSubItem76
        '
        Me.BarSubItem76.Caption = "Handwork Pending List"
        Me.BarSubItem76.Id = 172
        Me.BarSubItem76.Name = "BarSubItem76"
        '
        'BarSubItem77
        '
        Me.BarSubItem77.Caption = "Outward-Inward Pending List"
        Me.BarSubItem77.Id = 173
        Me.BarSubItem77.Name = "BarSubItem77"
        '
        'BarSubItem67
        '
        Me.BarSubItem67.Caption = "Purchase Order Stock"
        Me.BarSubItem67.Id = 161
        Me.BarSubItem67.Name = "BarSubItem67"
        '
        'BarSubItem68
        '
        Me.BarSubItem68.Caption = "Sales Order/Packing Slip Stock"
        Me.BarSubItem68.Id = 162
        Me.BarSubItem68.Name = "BarSubItem68"
        '
        'BarSubItem69
        '
        Me.BarSubItem69.Caption = "Product Ledger"
        Me.BarSubItem69.Id = 164
        Me.BarSubItem69.Name = "BarSubItem69"
        '
        'BarSubItem70
        '
        Me.BarSubItem70.Caption = "Product Register"
        Me.BarSubItem70.Id = 165
        Me.BarSubItem70.Name = "BarSubItem70"
        '
        'BarSubItem71
        '
        Me.BarSubItem71.Caption = "Porduct Stock"
        Me.BarSubItem71.Id = 166
        Me.BarSubItem71.Name = "BarSubItem71"
        '
        'BarSubItem72
        '
        Me.BarSubItem72.Caption = "Porduct Detailed Stock"
        Me.BarSubItem72.Id = 167
        Me.BarSubItem72.Name = "BarSubItem72"
        '
        'BarSubItem75
        '
        Me.BarSubItem75.Caption = "Barcode-wise Party Porduct Stock"
        Me.BarSubItem75.Id = 170
        Me.BarSubItem75.Name = "BarSubItem75"
        '
        'BarSubItem73
        '
        Me.BarSubItem73.Caption = "Design-wise Menu Stock"
        Me.BarSubItem73.Id = 168
        Me.BarSubItem73.Name = "BarSubItem73"
        '
        'BarSubItem74
        '
        Me.BarSubItem74.Caption = "Design/LOT Stock"
        Me.BarSubItem74.Id = 169
        Me.BarSubItem74.Name = "BarSubItem74"
        '
        'BarSubItem81
        '
        Me.BarSubItem81.Caption = "Carton Report"
        Me.BarSubItem81.Id = 177
        Me.BarSubItem81.Name = "BarSubItem81"
        '
        'BarSubItem90
        '
        Me.BarSubItem90.Caption = "Challan Report"
        Me.BarSubItem90.Id = 199
        Me.BarSubItem90.Name = "BarSubItem90"
        '
        'BarButtonItem96
        '
        Me.BarButtonItem96.Caption = "Compare Purchase Pieces with Sale"
        Me.BarButtonItem96.Id = 200
        Me.BarButtonItem96.Name = "BarButtonItem96"
        '
        'BarButtonItem97
        '
        Me.BarButtonItem97.Caption = "Envelop Printing"
        Me.BarButtonItem97.Id = 201
        Me.BarButtonItem97.Name = "BarButtonItem97"
        '
        'BarButtonItem98
        '
        Me.BarButtonItem98.Caption = "Voucher to Voucher Print"
        Me.BarButtonItem98.Id = 202
        Me.BarButtonItem98.Name = "BarButtonItem98"
        '
        'BarSubItem84
        '
        Me.BarSubItem84.Caption = "&Final Reports"
        Me.BarSubItem84.Id = 182
        Me.BarSubItem84.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem85), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem85), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem86), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem86, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem87), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem88), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem89), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem90, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem91), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem87), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem88), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem89), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem94), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem99, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem92, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem95), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem91), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem101)})
        Me.BarSubItem84.Name = "BarSubItem84"
        '
        'BarButtonItem85
        '
        Me.BarButtonItem85.Caption = "Account Ledger"
        Me.BarButtonItem85.Id = 183
        Me.BarButtonItem85.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.BarButtonItem85.Name = "BarButtonItem85"
        '
        'BarSubItem85
        '
        Me.BarSubItem85.Caption = "Register of Accounts"
        Me.BarSubItem85.Id = 184
        Me.BarSubItem85.Name = "BarSubItem85"
        '
        'BarSubItem86
        '
        Me.BarSubItem86.Caption = "Invoice Register"
        Me.BarSubItem86.Id = 185
        Me.BarSubItem86.Name = "BarSubItem86"
        '
        'BarButtonItem86
        '
        Me.BarButtonItem86.Caption = "Trial Balance"
        Me.BarButtonItem86.Id = 186
        Me.BarButtonItem86.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.BarButtonItem86.Name = "BarButtonItem86"
        '
        'BarButtonItem87
        '
        Me.BarButtonItem87.Caption = "Finalize Accounts"
        Me.BarButtonItem87.Id = 187
        Me.BarButtonItem87.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys))
        Me.BarButtonItem87.Name = "BarButtonItem87"
        '
        'BarButtonItem88
        '
        Me.BarButtonItem88.Caption = "Final Ledger"
        Me.BarButtonItem88.Id = 188
        Me.BarButtonItem88.Name = "BarButtonItem88"
        '
        'BarButtonItem89
        '
        Me.BarButtonItem89.Caption = "Confirmation Ledger"
        Me.BarButtonItem89.Id = 189
        Me.BarButtonItem89.Name = "BarButtonItem89"
        '
        'BarButtonItem90
        '
        Me.BarButtonItem90.Caption = "Year-wise Account Analysis "
        Me.BarButtonItem90.Id = 190
        Me.BarButtonItem90.Name = "BarButtonItem90"
        '
        'BarButtonItem91
        '
        Me.BarButtonItem91.Caption = "Product Analysis"
        Me.BarButtonItem91.Id = 191
        Me.BarButtonItem91.Name = "BarButtonItem91"
        '
        'BarSubItem87
        '
        Me.BarSubItem87.Caption = "Transaction Analysis"
        Me.BarSubItem87.Id = 192
        Me.BarSubItem87.Name = "BarSubItem87"
        '
        'BarSubItem88
        '
        Me.BarSubItem88.Caption = "Data Analysis for Inspection"
        Me.BarSubItem88.Id = 193
        Me.BarSubItem88.Name = "BarSubItem88"
        '
        'BarSubItem89
        '
        Me.BarSubItem89.Caption = "Today's Balance"
        Me.BarSubItem89.Id = 194
        Me.BarSubItem89.Name = "BarSubItem89"
        '
        'BarButtonItem94
        '
        Me.BarButtonItem94.Caption = "Stock Report from Accounts (Windows)"
        Me.BarButtonItem94.Id = 197
        Me.BarButtonItem94.Name = "BarButtonItem94"
        '
        'BarButtonItem99
        '
        Me.BarButtonItem99.Caption = "Profit Report for Retailers"
        Me.BarButtonItem99.Id = 203
        Me.BarButtonItem99.Name = "BarButtonItem99"
        '
        'BarSubItem92
        '
        Me.BarSubItem92.Caption = "Ageing Report from Accounts (DOS)"
        Me.BarSubItem92.Id = 207
        Me.BarSubItem92.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem102), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem104, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem103)})
        Me.BarSubItem92.Name = "BarSubItem92"
        '
        'BarButtonItem102
        '
        Me.BarButtonItem102.Caption = "Default"
        Me.BarButtonItem102.Id = 208
        Me.BarButtonItem102.Name = "BarButtonItem102"
        '
        'BarButtonItem104
        '
        Me.BarButtonItem104.Caption = "Fixed Days"
        Me.BarButtonItem104.Id = 210
        Me.BarButtonItem104.Name = "BarButtonItem104"
        '
        'BarButtonItem103
        '
        Me.BarButtonItem103.Caption = "Fixed 120 Days"
        Me.BarButtonItem103.Id = 209
        Me.BarButtonItem103.Name = "BarButtonItem103"
        '
        'BarButtonItem95
        '
        Me.BarButtonItem95.Caption = "Stock Report from Accounts (DOS)"
        Me.BarButtonItem95.Id = 198
        Me.BarButtonItem95.Name = "BarButtonItem95"
        '
        'BarSubItem91
        '
        Me.BarSubItem91.Caption = "Account Analysis (DOS)"
        Me.BarSubItem91.Id = 204
        Me.BarSubItem91.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem100)})
        Me.BarSubItem91.Name = "BarSubItem91"
        '
        'BarButtonItem100
        '
        Me.BarButtonItem100.Caption = "Monthly Analysis"
        Me.BarButtonItem100.Id = 205
        Me.BarButtonItem100.Name = "BarButtonItem100"
        '
        'BarButtonItem101
        '
        Me.BarButtonItem101.Caption = "Monthly Sales (DOS)"
        Me.BarButtonItem101.Id = 206
        Me.BarButtonItem101.Name = "BarButtonItem101"
        '
        'BarSubItem93
        '
        Me.BarSubItem93.Caption = "&Data"
        Me.BarSubItem93.Id = 211
        Me.BarSubItem93.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem110), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem111), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem98, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem112, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem113), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem99), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem115), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem116), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem130, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem114), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem131), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem135), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem132, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem133), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem134, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem136, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem137)})
        Me.BarSubItem93.Name = "BarSubItem93"
        '
        'BarButtonItem110
        '
        Me.BarButtonItem110.Caption = "Backup"
        Me.BarButtonItem110.Id = 222
        Me.BarButtonItem110.Name = "BarButtonItem110"
        '
        'BarButtonItem111
        '
        Me.BarButtonItem111.Caption = "Restore"
        Me.BarButtonItem111.Id = 223
        Me.BarButtonItem111.Name = "BarButtonItem111"
        '
        'BarSubItem98
        '
        Me.BarSubItem98.Caption = "Check Data Errors"
        Me.BarSubItem98.Id = 230
        Me.BarSubItem98.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem118), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem119), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem120, True)})
        Me.BarSubItem98.Name = "BarSubItem98"
        '
        'BarButtonItem118
        '
        Me.BarButtonItem118.Caption = "Account Differences"
        Me.BarButtonItem118.Id = 231
        Me.BarButtonItem118.Name = "BarButtonItem118"
        '
        'BarButtonItem119
        '
        Me.BarButtonItem119.Caption = "Missing Posting"
        Me.BarButtonItem119.Id = 232
        Me.BarButtonItem119.Name = "BarButtonItem119"
        '
        'BarButtonItem120
        '
        Me.BarButtonItem120.Caption = "GST Data Errors"
        Me.BarButtonItem120.Id = 233
        Me.BarButtonItem120.Name = "BarButtonItem120"
        '
        'BarButtonItem112
        '
        Me.BarButtonItem112.Caption = "Export Schema"
        Me.BarButtonItem112.Id = 224
        Me.BarButtonItem112.Name = "BarButtonItem112"
        '
        'BarButtonItem113
        '
        Me.BarButtonItem113.Caption = "SQL Editor"
        Me.BarButtonItem113.Id = 225
        Me.BarButtonItem113.Name = "BarButtonItem113"
        '
        'BarSubItem100
        '
        Me.BarSubItem100.Caption = "Import DOS Version Data"
        Me.BarSubItem100.Id = 235
        Me.BarSubItem100.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem121), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem122), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem123, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem124), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem125, True)})
        Me.BarSubItem100.Name = "BarSubItem100"
        '
        'BarButtonItem121
        '
        Me.BarButtonItem121.Caption = "Masters"
        Me.BarButtonItem121.Id = 236
        Me.BarButtonItem121.Name = "BarButtonItem121"
        '
        'BarButtonItem122
        '
        Me.BarButtonItem122.Caption = "Update Masters"
        Me.BarButtonItem122.Id = 237
        Me.BarButtonItem122.Name = "BarButtonItem122"
        '
        'BarButtonItem123
        '
        Me.BarButtonItem123.Caption = "Opening Balance"
        Me.BarButtonItem123.Id = 238
        Me.BarButtonItem123.Name = "BarButtonItem123"
        '
        'BarButtonItem124
        '
        Me.BarButtonItem124.Caption = "Pending List"
        Me.BarButtonItem124.Id = 239
        Me.BarButtonItem124.Name = "BarButtonItem124"
        '
        'BarButtonItem125
        '
        Me.BarButtonItem125.Caption = "Transfer Entries"
        Me.BarButtonItem125.Id = 240
        Me.BarButtonItem125.Name = "BarButtonItem125"
        '
        'BarSubItem99
        '
        Me.BarSubItem99.Caption = "Import from Previous Year"
        Me.BarSubItem99.Id = 234
        Me.BarSubItem99.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem126), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem127, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem129), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem128, True)})
        Me.BarSubItem99.Name = "BarSubItem99"
        '
        'BarButtonItem126
        '
        Me.BarButtonItem126.Caption = "Opening Balance"
        Me.BarButtonItem126.Id = 241
        Me.BarButtonItem126.Name = "BarButtonItem126"
        '
        'BarButtonItem127
        '
        Me.BarButtonItem127.Caption = "Pending List"
        Me.BarButtonItem127.Id = 242
        Me.BarButtonItem127.Name = "BarButtonItem127"
        '
        'BarButtonItem129
        '
        Me.BarButtonItem129.Caption = "Handwork Pending"
        Me.BarButtonItem129.Id = 244
        Me.BarButtonItem129.Name = "BarButtonItem129"
        '
        'BarButtonItem128
        '
        Me.BarButtonItem128.Caption = "Product Stock"
        Me.BarButtonItem128.Id = 243
        Me.BarButtonItem128.Name = "BarButtonItem128"
        '
        'BarButtonItem115
        '
        Me.BarButtonItem115.Caption = "Import Masters from Excel"
        Me.BarButtonItem115.Id = 227
        Me.BarButtonItem115.Name = "BarButtonItem115"
        '
        'BarButtonItem116
        '
        Me.BarButtonItem116.Caption = "Import Sale Invoices from Excel"
        Me.BarButtonItem116.Id = 228
        Me.BarButtonItem116.Name = "BarButtonItem116"
        '
        'BarButtonItem130
        '
        Me.BarButtonItem130.Caption = "Rebuild City Master"
        Me.BarButtonItem130.Id = 245
        Me.BarButtonItem130.Name = "BarButtonItem130"
        '
        'BarButtonItem114
        '
        Me.BarButtonItem114.Caption = "Remove Transactions"
        Me.BarButtonItem114.Id = 226
        Me.BarButtonItem114.Name = "BarButtonItem114"
        '
        'BarButtonItem131
        '
        Me.BarButtonItem131.Caption = "Remove Unused Masters"
        Me.BarButtonItem131.Id = 246
        Me.BarButtonItem131.Name = "BarButtonItem131"
        '
        'BarButtonItem135
        '
        Me.BarButtonItem135.Caption = "Manage Old year Imported Vouchers"
        Me.BarButtonItem135.Id = 250
        Me.BarButtonItem135.Name = "BarButtonItem135"
        '
        'BarButtonItem132
        '
        Me.BarButtonItem132.Caption = "Manage Sales Challan"
        Me.BarButtonItem132.Id = 247
        Me.BarButtonItem132.Name = "BarButtonItem132"
        '
        'BarButtonItem133
        '
        Me.BarButtonItem133.Caption = "Compare Pending List with Ledger Balance"
        Me.BarButtonItem133.Id = 248
        Me.BarButtonItem133.Name = "BarButtonItem133"
        '
        'BarButtonItem134
        '
        Me.BarButtonItem134.Caption = "Merge Accounts"
        Me.BarButtonItem134.Id = 249
        Me.BarButtonItem134.Name = "BarButtonItem134"
        '
        'BarButtonItem136
        '
        Me.BarButtonItem136.Caption = "Reminder"
        Me.BarButtonItem136.Id = 251
        Me.BarButtonItem136.Name = "BarButtonItem136"
        '
        'BarButtonItem137
        '
        Me.BarButtonItem137.Caption = "Scheduler"
        Me.BarButtonItem137.Id = 252
        Me.BarButtonItem137.Name = "BarButtonItem137"
        '
        'BarSubItem94
        '
        Me.BarSubItem94.Caption = "T&ools"
        Me.BarSubItem94.Id = 212
        Me.BarSubItem94.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem138), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem139), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem101, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem140, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem157), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem158), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem141, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem156), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem147, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem149), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem148), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem154, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem155), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem159, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem150), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem151), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem153, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem152)})
        Me.BarSubItem94.Name = "BarSubItem94"
        '
        'BarButtonItem138
        '
        Me.BarButtonItem138.Caption = "User Management"
        Me.BarButtonItem138.Id = 253
        Me.BarButtonItem138.Name = "BarButtonItem138"
        '
        'BarButtonItem139
        '
        Me.BarButtonItem139.Caption = "Set Master Password"
        Me.BarButtonItem139.Id = 254
        Me.BarButtonItem139.Name = "BarButtonItem139"
        '
        'BarSubItem101
        '
        Me.BarSubItem101.Caption = "Messaging"
        Me.BarSubItem101.Id = 257
        Me.BarSubItem101.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem142), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem144), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem143, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem145, True)})
        Me.BarSubItem101.Name = "BarSubItem101"
        '
        'BarButtonItem142
        '
        Me.BarButtonItem142.Caption = "SMS Invoice Details"
        Me.BarButtonItem142.Id = 258
        Me.BarButtonItem142.Name = "BarButtonItem142"
        '
        'BarButtonItem144
        '
        Me.BarButtonItem144.Caption = "SMS Invoice Due Details"
        Me.BarButtonItem144.Id = 260
        Me.BarButtonItem144.Name = "BarButtonItem144"
        '
        'BarButtonItem143
        '
        Me.BarButtonItem143.Caption = "SMS for Agencies"
        Me.BarButtonItem143.Id = 259
        Me.BarButtonItem143.Name = "BarButtonItem143"
        '
        'BarButtonItem145
        '
        Me.BarButtonItem145.Caption = "Group SMS"
        Me.BarButtonItem145.Id = 261
        Me.BarButtonItem145.Name = "BarButtonItem145"
        '
        'BarButtonItem140
        '
        Me.BarButtonItem140.Caption = "E-Mail/Export Invoices"
        Me.BarButtonItem140.Id = 255
        Me.BarButtonItem140.Name = "BarButtonItem140"
        '
        'BarButtonItem157
        '
        Me.BarButtonItem157.Caption = "Change Invoice Status"
        Me.BarButtonItem157.Id = 273
        Me.BarButtonItem157.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.BarButtonItem157.Name = "BarButtonItem157"
        '
        'BarButtonItem158
        '
        Me.BarButtonItem158.Caption = "Write-Off Challan/Stock"
        Me.BarButtonItem158.Id = 274
        Me.BarButtonItem158.Name = "BarButtonItem158"
        '
        'BarButtonItem141
        '
        Me.BarButtonItem141.Caption = "Maintenance"
        Me.BarButtonItem141.Id = 256
        Me.BarButtonItem141.Name = "BarButtonItem141"
        '
        'BarButtonItem156
        '
        Me.BarButtonItem156.Caption = "Calculator"
        Me.BarButtonItem156.Id = 272
        Me.BarButtonItem156.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys))
        Me.BarButtonItem156.Name = "BarButtonItem156"
        '
        'BarButtonItem147
        '
        Me.BarButtonItem147.Caption = "Entry Pad Designer"
        Me.BarButtonItem147.Id = 263
        Me.BarButtonItem147.Name = "BarButtonItem147"
        '
        'BarButtonItem149
        '
        Me.BarButtonItem149.Caption = "Generate Barcode"
        Me.BarButtonItem149.Id = 265
        Me.BarButtonItem149.Name = "BarButtonItem149"
        '
        'BarButtonItem148
        '
        Me.BarButtonItem148.Caption = "Rate Symbols"
        Me.BarButtonItem148.Id = 264
        Me.BarButtonItem148.Name = "BarButtonItem148"
        '
        'BarButtonItem154
        '
        Me.BarButtonItem154.Caption = "Multiple Journal"
        Me.BarButtonItem154.Id = 270
        Me.BarButtonItem154.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.BarButtonItem154.Name = "BarButtonItem154"
        '
        'BarButtonItem155
        '
        Me.BarButtonItem155.Caption = "Online Journal"
        Me.BarButtonItem155.Id = 271
        Me.BarButtonItem155.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys))
        Me.BarButtonItem155.Name = "BarButtonItem155"
        '
        'BarButtonItem159
        '
        Me.BarButtonItem159.Caption = "Print Labels"
        Me.BarButtonItem159.Id = 275
        Me.BarButtonItem159.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys))
        Me.BarButtonItem159.Name = "BarButtonItem159"
        '
        'BarButtonItem150
        '
        Me.BarButtonItem150.Caption = "Note Pad"
        Me.BarButtonItem150.Id = 266
        Me.BarButtonItem150.Name = "BarButtonItem150"
        '
        'BarButtonItem151
        '
        Me.BarButtonItem151.Caption = "Note Pad Report"
        Me.BarButtonItem151.Id = 267
        Me.BarButtonItem151.Name = "BarButtonItem151"
        '
        'BarButtonItem153
        '
        Me.BarButtonItem153.Caption = "Retail Configuration"
        Me.BarButtonItem153.Id = 269
        Me.BarButtonItem153.Name = "BarButtonItem153"
        '
        'BarButtonItem152
        '
        Me.BarButtonItem152.Caption = "Options"
        Me.BarButtonItem152.Id = 268
        Me.BarButtonItem152.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.BarButtonItem152.Name = "BarButtonItem152"
        '
        'BarMdiChildrenListItem1
        '
        Me.BarMdiChildrenListItem1.Caption = "&Window"
        Me.BarMdiChildrenListItem1.Id = 214
        Me.BarMdiChildrenListItem1.Name = "BarMdiChildrenListItem1"
        '
        'BarSubItem96
        '
        Me.BarSubItem96.Caption = "&Help"
        Me.BarSubItem96.Id = 215
        Me.BarSubItem96.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem160), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem162, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem163), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem165, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem161), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem164, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem166, True)})
        Me.BarSubItem96.Name = "BarSubItem96"
        '
        'BarButtonItem160
        '
        Me.BarButtonItem160.Caption = "Help and Support"
        Me.BarButtonItem160.Id = 276
        Me.BarButtonItem160.Name = "BarButtonItem160"
        '
        'BarButtonItem162
        '
        Me.BarButtonItem162.Caption = "Register Product"
        Me.BarButtonItem162.Id = 278
        Me.BarButtonItem162.Name = "BarButtonItem162"
        '
        'BarButtonItem163
        '
        Me.BarButtonItem163.Caption = "Activate Product"
        Me.BarButtonItem163.Id = 279
        Me.BarButtonItem163.Name = "BarButtonItem163"
        '
        'BarButtonItem165
        '
        Me.BarButtonItem165.Caption = "Check for Updates"
        Me.BarButtonItem165.Id = 281
        Me.BarButtonItem165.Name = "BarButtonItem165"
        '
        'BarButtonItem161
        '
        Me.BarButtonItem161.Caption = "Release Notes"
        Me.BarButtonItem161.Id = 277
        Me.BarButtonItem161.Name = "BarButtonItem161"
        '
        'BarButtonItem164
        '
        Me.BarButtonItem164.Caption = "Connect AnyDesk"
        Me.BarButtonItem164.Id = 280
        Me.BarButtonItem164.Name = "BarButtonItem164"
        '
        'BarButtonItem166
        '
        Me.BarButtonItem166.Caption = "About"
        Me.BarButtonItem166.Id = 282
        Me.BarButtonItem166.Name = "BarButtonItem166"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 3"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarMangerMain
        Me.barDockControlTop.Size = New System.Drawing.Size(948, 25)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 514)
        Me.barDockControlBottom.Manager = Me.BarMangerMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(948, 21)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 25)
        Me.barDockControlLeft.Manager = Me.BarMangerMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 489)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(948, 25)
        Me.barDockControlRight.Manager = Me.BarMangerMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 489)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Company"
        Me.BarButtonItem1.Id = 8
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "-"
        Me.BarButtonItem2.Id = 9
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarLinkContainerItem1
        '
        Me.BarLinkContainerItem1.Caption = "BarLinkContainerItem1"
        Me.BarLinkContainerItem1.Id = 10
        Me.BarLinkContainerItem1.Name = "BarLinkContainerItem1"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "BarToggleSwitchItem1"
        Me.BarToggleSwitchItem1.Id = 11
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "BarStaticItem1"
        Me.BarStaticItem1.Id = 18
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BarButtonItem18
        '
        Me.BarButtonItem18.Caption = "Products"
        Me.BarButtonItem18.Id = 37
        Me.BarButtonItem18.Name = "BarButtonItem18"
        '
        'BarButtonItem44
        '
        Me.BarButtonItem44.Caption = "BarButtonItem44"
        Me.BarButtonItem44.Id = 70
        Me.BarButtonItem44.Name = "BarButtonItem44"
        '
        'BarSubItem35
        '
        Me.BarSubItem35.Caption = "Multiple Account Journal"
        Me.BarSubItem35.Id = 108
        Me.BarSubItem35.Name = "BarSubItem35"
        '
        'BarButtonItem61
        '
        Me.BarButtonItem61.Caption = "BarButtonItem61"
        Me.BarButtonItem61.Id = 111
        Me.BarButtonItem61.Name = "BarButtonItem61"
        '
        'BarSubItem57
        '
        Me.BarSubItem57.Caption = "Statement 1A  [v1.3]"
        Me.BarSubItem57.Id = 144
        Me.BarSubItem57.Name = "BarSubItem57"
        '
        'BarSubItem61
        '
        Me.BarSubItem61.Caption = "Register of Accounts"
        Me.BarSubItem61.Id = 155
        Me.BarSubItem61.Name = "BarSubItem61"
        '
        'BarSubItem64
        '
        Me.BarSubItem64.Caption = "Invoice Register"
        Me.BarSubItem64.Id = 158
        Me.BarSubItem64.Name = "BarSubItem64"
        '
        'BarButtonItem81
        '
        Me.BarButtonItem81.Caption = "Profit Report for Retailers"
        Me.BarButtonItem81.Id = 163
        Me.BarButtonItem81.Name = "BarButtonItem81"
        '
        'BarButtonItem82
        '
        Me.BarButtonItem82.Caption = "Stock Report from Accounts"
        Me.BarButtonItem82.Id = 171
        Me.BarButtonItem82.Name = "BarButtonItem82"
        '
        'BarSubItem78
        '
        Me.BarSubItem78.Caption = "Transaction Analysis "
        Me.BarSubItem78.Id = 174
        Me.BarSubItem78.Name = "BarSubItem78"
        '
        'BarSubItem79
        '
        Me.BarSubItem79.Caption = "Data Analysis for Inspection"
        Me.BarSubItem79.Id = 175
        Me.BarSubItem79.Name = "BarSubItem79"
        '
        'BarSubItem80
        '
        Me.BarSubItem80.Caption = "Today's Balance"
        Me.BarSubItem80.Id = 176
        Me.BarSubItem80.Name = "BarSubItem80"
        '
        'BarSubItem83
        '
        Me.BarSubItem83.Caption = "Inventories"
        Me.BarSubItem83.Id = 179
        Me.BarSubItem83.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem83), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem84)})
        Me.BarSubItem83.Name = "BarSubItem83"
        '
        'BarButtonItem83
        '
        Me.BarButtonItem83.Caption = "Grey Reports"
        Me.BarButtonItem83.Id = 180
        Me.BarButtonItem83.Name = "BarButtonItem83"
        '
        'BarButtonItem84
        '
        Me.BarButtonItem84.Caption = "Mill Pending List"
        Me.BarButtonItem84.Id = 181
        Me.BarButtonItem84.Name = "BarButtonItem84"
        '
        'BarSubItem95
        '
        Me.BarSubItem95.Caption = "BarSubItem95"
        Me.BarSubItem95.Id = 213
        Me.BarSubItem95.Name = "BarSubItem95"
        '
        'BarSubItem97
        '
        Me.BarSubItem97.Caption = "Data Manager"
        Me.BarSubItem97.Id = 217
        Me.BarSubItem97.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem106), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem107), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem108), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem109)})
        Me.BarSubItem97.Name = "BarSubItem97"
        '
        'BarButtonItem106
        '
        Me.BarButtonItem106.Caption = "Backup"
        Me.BarButtonItem106.Id = 218
        Me.BarButtonItem106.Name = "BarButtonItem106"
        '
        'BarButtonItem107
        '
        Me.BarButtonItem107.Caption = "Restore"
        Me.BarButtonItem107.Id = 219
        Me.BarButtonItem107.Name = "BarButtonItem107"
        '
        'BarButtonItem108
        '
        Me.BarButtonItem108.Caption = "Export Schema"
        Me.BarButtonItem108.Id = 220
        Me.BarButtonItem108.Name = "BarButtonItem108"
        '
        'BarButtonItem109
        '
        Me.BarButtonItem109.Caption = "SQL Editor"
        Me.BarButtonItem109.Id = 221
        Me.BarButtonItem109.Name = "BarButtonItem109"
        '
        'BarButtonItem117
        '
        Me.BarButtonItem117.Caption = "Update HSN Codes [All Companies]"
        Me.BarButtonItem117.Id = 229
        Me.BarButtonItem117.Name = "BarButtonItem117"
        '
        'BarButtonItem146
        '
        Me.BarButtonItem146.Caption = "SMS"
        Me.BarButtonItem146.Id = 262
        Me.BarButtonItem146.Name = "BarButtonItem146"
        '
        'BarSubItem102
        '
        Me.BarSubItem102.Caption = "e-Invoicing"
        Me.BarSubItem102.Id = 283
        Me.BarSubItem102.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem167), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem168, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem169)})
        Me.BarSubItem102.Name = "BarSubItem102"
        '
        'BarButtonItem167
        '
        Me.BarButtonItem167.Caption = "Offline [e-Invoice Utility]"
        Me.BarButtonItem167.Id = 284
        Me.BarButtonItem167.Name = "BarButtonItem167"
        '
        'BarButtonItem168
        '
        Me.BarButtonItem168.Caption = "Online Invoice"
        Me.BarButtonItem168.Id = 285
        Me.BarButtonItem168.Name = "BarButtonItem168"
        '
        'BarButtonItem169
        '
        Me.BarButtonItem169.Caption = "Cancel Invoice"
        Me.BarButtonItem169.Enabled = False
        Me.BarButtonItem169.Id = 286
        Me.BarButtonItem169.Name = "BarButtonItem169"
        Me.BarButtonItem169.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'XtraMainUI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(948, 535)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Image = My.Resources.Resources.Icons
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "XtraMainUI"
        Me.ShowMdiChildCaptionInParentTitle = True
        Me.Text = "XtraMainUI"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TabManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarDockingCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarMangerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
