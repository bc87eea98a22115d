Imports cyrevan.script.common
Imports cyrevan.script.office
Imports Microsoft.Office.Interop

#Region "iRubyScriptExecutor interface"

#Region "typeid constants"

#End Region

#Region "resolver declaration"

#End Region

#End Region
