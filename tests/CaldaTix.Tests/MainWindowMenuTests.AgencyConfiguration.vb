Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Xunit

''' <summary>
''' Faults found by clicking the main window's menu entries with a company open, through the
''' same entries (WithCompany of MainWindowMenuTests).
''' </summary>
Partial Public Class MainWindowMenuTests

    ''' <summary>
    ''' Agency > Configuration: detail purchase ticked and the pad 'AG PURCHASE' chosen, then OK,
    ''' is saved in defaultsas.config, where the agency purchase entries read it (through the year
    ''' database's connection): Detail Entry, Purchase Orders and Purchase Return open their
    ''' windows on that pad, with no box.
    ''' </summary>
    <Fact>
    Public Sub AgencyConfigurationEntryPadOpensTheAgencyPurchaseEntries()
        WithCompany(Sub(main, shown)
                        Exec(YearDb, "INSERT INTO inputdesign_master (trnasid, padname, partywise_item, rndoff_net, rep_party_ac) VALUES (5,'AG PURCHASE','0','0','0');" &
                             "INSERT INTO inputdesign_child (trnasid,mastertransid,colorder,coltext,coldbfield,coldatatype,decimals,editable,showsum,colformula,showinbill,colwidth_800,colwidth_other,colcombo,coltype) VALUES " &
                             "(23,5,'1','ITEM','DESC1','varchar','0','1','0','','1','200',220,'0',''),(24,5,'2','RATE','RATE','double','2','1','0','','1','80',90,'0','')," &
                             "(25,5,'3','AMOUNT','AMOUNT','double','2','0','1','','1','100',110,'0','');")
                        ' The window rewrites defaultsas.config; it is put back afterwards.
                        Exec("defaultsas", "DROP TABLE IF EXISTS config_menufaults; CREATE TABLE config_menufaults AS SELECT * FROM config;")
                        Try
                            main.ttsm_ag_config.PerformClick()
                            Application.DoEvents()
                            Dim cfg As Form = Application.OpenForms.OfType(Of GARRETRA.Core.xtraAgConfig)().Single()
                            CType(Member(cfg, "CHK_DET_PUCH"), CheckEdit).Checked = True
                            CType(Member(cfg, "CMB_EPT"), ComboBoxEdit).SelectedIndex = 1
                            CType(Member(cfg, "btnOK"), SimpleButton).PerformClick()
                            Application.DoEvents()
                            ' Only "Configurations have been set."
                            Assert.Single(shown)
                            shown.Clear()
                            For Each entry In New Dictionary(Of ToolStripMenuItem, Type) From {
                                {main.DetailEntryToolStripMenuItem, GetType(GARRETRA.Agency.xtraPurchdetails)},
                                {main.TSMI_PURCORDER, GetType(GARRETRA.Agency.xtraPurchOrder)},
                                {main.PurchaseReturnToolStripMenuItem, GetType(GARRETRA.Agency.xtraPReturn)}}
                                entry.Key.PerformClick()
                                Application.DoEvents()
                                Dim f As Form = Application.OpenForms.Cast(Of Form).Single(Function(o) o.GetType Is entry.Value)
                                Assert.Equal(5, CInt(Member(f, "_EPTID")))
                                Assert.True(f.Visible, entry.Value.Name)
                                main.CloseAllForms()
                            Next
                            Assert.Empty(shown)
                        Finally
                            Exec("defaultsas", "DELETE FROM config; INSERT INTO config SELECT * FROM config_menufaults; DROP TABLE config_menufaults;")
                        End Try
                    End Sub)
    End Sub

End Class
