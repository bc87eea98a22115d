Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "OfficeTableDictionary interface"
#Region "resolver declaration"

#End Region
#End Region

#Region "PortViews interface"
#Region "resolver declaration"

#End Region
#End Region

#Region "WorkbookXML2 interface"
#Region "resolver declaration"

#End Region
#End Region
