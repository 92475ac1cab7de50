' Extends company selection so that some plugin screens stay hidden unless settings enable them.
' The base selection runs first and its result is returned unchanged. Afterwards, screen keys are
' removed from accessRights whenever their appSettings flag is not true.
Imports csLib
Imports csLib.Windows
Imports csLib.Windows.Framework

Public Class frmMain

    Protected Overrides Function DoSelectCompany(ByVal userId As String,
                                        ByRef subscriptionId As Guid,
                                        ByRef companyId As Integer,
                                        ByRef branchId As Integer,
                                        ByRef companyCode As String,
                                        ByRef branchCode As String,
                                        ByRef dbInfo As DataSourceInfo,
                                        ByVal roles As Specialized.HybridDictionary,
                                        ByVal accessRights As Specialized.HybridDictionary,
                                        ByVal appSettings As Specialized.HybridDictionary) As Boolean

        ' The removals run after the base call, so they act on whatever the base call left in
        ' accessRights.
        Dim result = MyBase.DoSelectCompany(userId, subscriptionId, companyId, branchId, companyCode, branchCode, dbInfo, roles, accessRights, appSettings)
        ' A missing key yields Nothing from the HybridDictionary, which Utils.CBoolDef is asked to
        ' map to the default False; this one flag hides two screens together.
        If Utils.CBoolDef(appSettings("EnabledLatePaymentInterestFeature"), False) = False Then
            ' HybridDictionary.Remove does nothing when the key is absent, so these calls need no
            ' prior check.
            accessRights.Remove("Branevo.Financial.Plugins.frmArLatePaymentInvoiceMonitoring")
            accessRights.Remove("Branevo.Financial.Plugins.frmArInterestInvoiceMonitoring")
        End If
        If Utils.CBoolDef(appSettings("ShowLoadManifestScreen"), False) = False Then
            accessRights.Remove("Branevo.Warehouse.Plugins.frmLoadManifest")
        End If
        If Utils.CBoolDef(appSettings("ShowOutgoingPackagingRegisterScreen"), False) = False Then
            accessRights.Remove("Branevo.Warehouse.Plugins.frmOutgoingPackagingRegister")
        End If
        Return result
    End Function

End Class
