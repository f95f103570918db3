' Holds the shared label page manager instance and two default code strings.
Imports Syvoza.slBase.defs

Public Module Defs

    Public gEtiqPageMgr As cEtiqPageManager

    Public Const DEFAULT_EAN13_CODE As String = "555555500001"
    Public Const DEFAULT_I25_CODE As String = "123456"

End Module
