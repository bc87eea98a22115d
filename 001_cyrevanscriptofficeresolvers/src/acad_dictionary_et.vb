#Region "acdictionary/acdictionaryel/acproxyobject/acrasterimagedef/aclayout/acdgnunderlay/acpdfunderlay/ecobjectreactor"

#Region "AcadAcCmColorType interface"

#End Region

#Region "AcadLineType interface"

#End Region

#End Region

#Region "Common own interface"

#End Region

#Region "Common own interface"

#End Region

#Region "Common own interface"

#End Region

#Region "Common own interface"

#End Region
