' Registers enum-valued Excel result types for the script engine, each one a small class that MEF
' discovers through its Export of the IResultType contract. Every class follows the same pattern:
' a Shared Id string that the instance TypeId property returns, a display Name, IsEnumType fixed
' to True, and a Shared Result factory that wraps a value in a Result stamped with that Id. Type
' matching in IsTypeFor is left wholly to AbstractExcelResultType, so the classes differ from one
' another only in their Id and Name strings. Code that already holds a value can tag it through
' the Shared Result method without an instance, while the composition container creates the
' instances that answer TypeId, Name and IsEnumType.
Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel
''' <summary>
''' Exported under the IResultType contract so MEF composition finds this class without explicit
''' registration; it describes values tagged "excel.xlprinterrors".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlPrintErrorsType : Inherits AbstractExcelResultType
    ''' <summary>
    ''' Returns the Shared Id rather than a second literal, so an instance obtained through
    ''' composition and a Result built by the Shared factory start out with the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Fixed to True, marking values of this type as enum members for any code that reads
    ''' IsEnumType.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shared so that the Shared Result factory, which has no instance to ask, can read it. The
    ''' value is "excel." followed by the lowercased type name, e.g. XlPrintErrors gives
    ''' "excel.xlprinterrors".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlprinterrors"
        End Get
    End Property

    ''' <summary>
    ''' Display text keeps the original casing ("Excel XlPrintErrors"), unlike the lowercased Id, so
    ''' it is not interchangeable with TypeId for lookups.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlPrintErrors"
        End Get
    End Property

    ''' <summary>
    ''' Passes o unchanged as the second constructor argument, leaves the first as Nothing, then
    ''' sets TypeId to Id; nothing here inspects o, so any object, including Nothing, is accepted.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' The override adds no logic; which objects count as this type is decided entirely by
    ''' AbstractExcelResultType.IsTypeFor.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Same shape as ExcelXlPrintErrorsType; only the Id and Name strings differ, so changes to the
''' shared behaviour belong in AbstractExcelResultType.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlPrintLocationType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' "excel.xlprintlocation" must stay distinct from every other Id in this file, since TypeId is
    ''' the only member that tells these classes apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlprintlocation"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlPrintLocation"
        End Get
    End Property

    ''' <summary>
    ''' Factory for tagging a value as an XlPrintLocation result without creating an instance of
    ''' this class.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlpriority".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlPriorityType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased form of the type name after the "excel." prefix; TypeId and Result both read this
    ''' property, so editing it changes both at once.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpriority"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlPriority"
        End Get
    End Property

    ''' <summary>
    ''' A fresh Result is built on every call, so each caller gets its own object whose TypeId it
    ''' can inspect.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlpropertydisplayedin".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlPropertyDisplayedInType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Derived as "excel." plus "xlpropertydisplayedin", the lowercased form of
    ''' XlPropertyDisplayedIn.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpropertydisplayedin"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlPropertyDisplayedIn"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Delegates to the base check, the same as every other class here, so the answer does not
    ''' depend on this class's Id.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlptselectionmode".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlPTSelectionModeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The mixed-case "PT" in the type name collapses to "pt" here: XlPTSelectionMode becomes
    ''' "excel.xlptselectionmode".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode"
        End Get
    End Property

    ''' <summary>
    ''' Keeps the upper-case "PT" of the type name, so Name and Id differ by more than the prefix
    ''' and casing of the first letters.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlPTSelectionMode"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlquerytype"; the doubled "Type" in the class name
''' comes from appending "Type" to XlQueryType.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlQueryTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Only one "type" appears in the Id: the class suffix is not part of it, giving
    ''' "excel.xlquerytype".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlquerytype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlQueryType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrangeautoformat".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRangeAutoFormatType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrangeautoformat"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRangeAutoFormat"
        End Get
    End Property

    ''' <summary>
    ''' Tags the wrapped value with "excel.xlrangeautoformat" through Id, so a later rename of the
    ''' Id carries over here without a second edit.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrangevaluedatatype"; as with
''' ExcelXlQueryTypeType, the class name ends in a doubled "Type".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRangeValueDataTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlRangeValueDataType after the "excel." prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrangevaluedatatype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRangeValueDataType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlreferencestyle".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlReferenceStyleType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlreferencestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlReferenceStyle"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' No extra filtering is added, so this type accepts exactly what the base class accepts.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlreferencetype"; kept separate from
''' ExcelXlReferenceStyleType only by its Id and Name.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlReferenceTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' "excel.xlreferencetype" and "excel.xlreferencestyle" share a prefix, so any code comparing
    ''' Ids must use whole-string equality rather than prefix checks.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlreferencetype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlReferenceType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlremovedocinfotype".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRemoveDocInfoTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlremovedocinfotype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRemoveDocInfoType"
        End Get
    End Property

    ''' <summary>
    ''' Sets TypeId after construction, because the constructor call here does not receive the Id.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrgbcolor".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRgbColorType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Reported as an enum type like its neighbours, even though its name refers to colours.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRgbColor"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrobustconnect".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRobustConnectType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrobustconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRobustConnect"
        End Get
    End Property

    ''' <summary>
    ''' The value is wrapped as given; no conversion to a number or enum happens here.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlroutingslipdelivery".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRoutingSlipDeliveryType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shares the "excel.xlroutingslip" start with ExcelXlRoutingSlipStatusType; the two are told
    ''' apart only by the final word.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlroutingslipdelivery"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRoutingSlipDelivery"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlroutingslipstatus".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRoutingSlipStatusType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlroutingslipstatus"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRoutingSlipStatus"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Base-class matching again, so this type and ExcelXlRoutingSlipDeliveryType answer IsTypeFor
    ''' identically for the same object.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrowcol".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRowColType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrowcol"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRowCol"
        End Get
    End Property

    ''' <summary>
    ''' Shortest Id in the routing-to-sort range here; the factory works the same whatever the
    ''' length.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlrunautomacro".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlRunAutoMacroType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlRunAutoMacro after the "excel." prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrunautomacro"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlRunAutoMacro"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsaveaction"; the first of three save-related
''' types that follow one another here.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSaveActionType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Three Ids in a row begin with "excel.xlsave"; only the full string separates XlSaveAction
    ''' from XlSaveAsAccessMode and XlSaveConflictResolution.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveaction"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSaveAction"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsaveasaccessmode".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSaveAsAccessModeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveasaccessmode"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSaveAsAccessMode"
        End Get
    End Property

    ''' <summary>
    ''' Returns a new Result tagged "excel.xlsaveasaccessmode" around o.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsaveconflictresolution".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSaveConflictResolutionType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveconflictresolution"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSaveConflictResolution"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Inherits the base decision unchanged, like the two save types before it.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlscaletype"; the class name ends in a doubled
''' "Type" for the same reason as ExcelXlQueryTypeType.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlScaleTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The Id drops the class's extra "Type" suffix: ExcelXlScaleTypeType maps to
    ''' "excel.xlscaletype".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlscaletype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlScaleType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsearchdirection"; first of three search-related
''' types.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSearchDirectionType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchdirection"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSearchDirection"
        End Get
    End Property

    ''' <summary>
    ''' Builds the Result with TypeId set before returning, so callers never see it without a tag.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsearchorder".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSearchOrderType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlSearchOrder after the "excel." prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchorder"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSearchOrder"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsearchwithin".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSearchWithinType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchwithin"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSearchWithin"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Same base-class delegation as the other search types, so the three differ only in their
    ''' strings.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsheettype".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSheetTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' "excel.xlsheettype" and "excel.xlsheetvisibility" share a prefix; equality checks on the
    ''' whole Id keep them apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsheettype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSheetType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsheetvisibility".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSheetVisibilityType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsheetvisibility"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSheetVisibility"
        End Get
    End Property

    ''' <summary>
    ''' Tags o as an XlSheetVisibility result; the first constructor argument is again left as
    ''' Nothing.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsizerepresents".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSizeRepresentsType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsizerepresents"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSizeRepresents"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Matching is inherited unchanged from AbstractExcelResultType.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsmarttagcontroltype"; as with the other classes
''' whose name ends in a doubled "Type", the suffix is not part of the Id.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSmartTagControlTypeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlSmartTagControlType after the "excel." prefix, keeping its single "type".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsmarttagcontroltype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSmartTagControlType"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsmarttagdisplaymode".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSmartTagDisplayModeType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsmarttagdisplaymode"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSmartTagDisplayMode"
        End Get
    End Property

    ''' <summary>
    ''' Produces a Result tagged "excel.xlsmarttagdisplaymode" around o.
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsortdataoption"; first of four sort-related
''' types ending the file.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSortDataOptionType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlSortDataOption after the "excel." prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsortdataoption"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSortDataOption"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsortmethodold", kept separate from
''' ExcelXlSortMethodType.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSortMethodOldType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Differs from ExcelXlSortMethodType's "excel.xlsortmethod" only by the trailing "old"; a
    ''' prefix match would confuse the two, so compare the whole string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsortmethodold"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSortMethodOld"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsortmethod".
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSortMethodType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' This Id is itself a prefix of "excel.xlsortmethodold", so it must not be used with
    ''' StartsWith-style checks.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsortmethod"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSortMethod"
        End Get
    End Property

    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

''' <summary>
''' Exported result type for values tagged "excel.xlsorton"; the last class in the namespace block.
''' </summary>
<Export(GetType(cyrevan.script.common.IResultType))>
Public Class ExcelXlSortOnType : Inherits AbstractExcelResultType
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowercased XlSortOn after the "excel." prefix, giving "excel.xlsorton".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsorton"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel XlSortOn"
        End Get
    End Property

    ''' <summary>
    ''' Same factory as in every other class here: o becomes the second constructor argument and
    ''' TypeId is set to "excel.xlsorton".
    ''' </summary>
    Public Shared Function Result(o As Object) As Result
        Dim r = New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Left as a plain call to the base method, so changing which objects match means changing
    ''' AbstractExcelResultType or adding logic here.
    ''' </summary>
    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class

End Namespace
