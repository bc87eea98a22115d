' Defines script result types for a family of Excel interop objects, from OLE errors and objects
' through pages, panes, parameters and phonetics to the pivot-table model. Each class is exported
' to MEF as an IResultType and keeps one lowercase "excel." id in a shared Id property, which its
' TypeId returns. Its static Result factory wraps an object and stamps the Result with that id.
' Collection classes also declare "excel.item" as their default member and point DefaultMemberType
' at their element class's Id, so paired classes must agree on those strings. Type matching is
' left to AbstractExcelResultType throughout.
Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.oledberror_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
     Public Class ExcelOLEDBErrorType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId forwards to the shared Id rather than holding its own literal, so an instance
        ''' reports exactly the string the static Result factory stamps on wrapped objects.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        ''' <summary>
        ''' Reports OLEDBError results as reference types; every class in this file answers True
        ''' here, so a new sibling copied from these keeps that unless changed deliberately.
        ''' </summary>
        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Shared so callers can tag or compare results without an instance; this getter is the
        ''' single place the "excel.oledberror" string lives for this type.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.oledberror"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel OLEDBError"
            End Get
        End Property

        ''' <summary>
        ''' Static factory: builds a new Result around o and sets its TypeId to this class's Id, so
        ''' the Result is linked to this type by string rather than by .NET type. Nothing here
        ''' inspects or validates o.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            ' Without this assignment the Result would not carry "excel.oledberror", and anything
            ' that looks up the describing type by TypeId would not reach this class.
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Defers wholly to AbstractExcelResultType.IsTypeFor, so whether an object counts as an
        ''' OLEDBError is decided entirely by the base class.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class


    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.oleformat_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
       Public Class ExcelOLEFormatType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Same id-forwarding pattern as the other classes; "excel.oleformat" appears only in the
        ''' Id getter below.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowercase and dot-prefixed like every Id in this file; all the ids here are
                ' distinct, so a TypeId points to exactly one of these classes.
                Return "excel.oleformat"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel OLEFormat"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.oleformat"; for any x, Result(x).TypeId equals
        ''' ExcelOLEFormatType.Id.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Adds no OLEFormat-specific test on top of the inherited check.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.oleobjects_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelOLEObjectsType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Collection id "excel.oleobjects" differs from the element id "excel.oleobject" only by
        ''' the trailing s, so take care when editing either one.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.oleobjects"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel OLEObjects"
            End Get
        End Property

        ''' <summary>
        ''' Declares "excel.item" as this collection's default member; each collection class in this
        ''' file that overrides DefaultMember uses this same member name.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Reads ExcelOLEObjectType.Id instead of repeating the literal, so the default member's
        ''' type follows any change to that id; today it resolves to "excel.oleobject".
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelOLEObjectType.Id
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped object with the collection id only; elements taken from it are not
        ''' tagged here, and ExcelOLEObjectType.Result is the matching factory for them.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Inherited acceptance test; nothing in this override tells a collection apart from a
        ''' single OLE object.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.oleobject_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelOLEObjectType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Element-side TypeId for the OLEObjects collection pairing.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' ExcelOLEObjectsType.DefaultMemberType reads this value, so renaming this id also changes
        ''' the item type that collection reports.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.oleobject"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel OLEObject"
            End Get
        End Property

        ''' <summary>
        ''' Wraps a single OLE object; the result carries "excel.oleobject", the same string the
        ''' collection names as its default member type.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Relies on the base check alone, like its collection counterpart.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.outline_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelOutlineType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Returns "excel.outline" through the shared Id so instance and static paths stay
        ''' consistent.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Standalone id: no collection class in this file names it as a default member
                ' type.
                Return "excel.outline"
            End Get
        End Property

        ''' <summary>
        ''' Display label "Excel Outline" is separate from the id; changing it has no effect on
        ''' TypeId matching in this file.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Outline"
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped object as "excel.outline"; the argument is stored as given.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pagesetup_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPageSetupType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PageSetup objects, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "excel.pagesetup" begins with "excel.page", as does "excel.pages"; compare ids
                ' as whole strings, never by prefix.
                Return "excel.pagesetup"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PageSetup"
            End Get
        End Property

        ''' <summary>
        ''' Factory for PageSetup results; sets only the TypeId on the new Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' No override logic beyond the base class's test.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pages_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPagesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the Pages collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Although plural like the collection classes, this class overrides neither
                ' DefaultMember nor DefaultMemberType, so it keeps whatever
                ' AbstractExcelResultType supplies rather than pointing at ExcelPageType.Id.
                Return "excel.pages"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Pages"
            End Get
        End Property

        ''' <summary>
        ''' Wraps a Pages object under "excel.pages"; its elements are not tagged by this call.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.page_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPageType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single Page, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Shortest of the three page ids; the rule of whole-string comparison matters most
                ' here, since "excel.page" is a prefix of both siblings.
                Return "excel.page"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Page"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result whose TypeId is "excel.page".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Base-class test only; this override adds nothing Page-specific.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.panes_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPanesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the Panes collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.panes"
            End Get
        End Property

        ''' <summary>
        ''' Label "Excel Panes"; like Pages, this plural class declares no default member of its
        ''' own.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Panes"
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped object as "excel.panes".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pane_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPaneType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single Pane, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Not referenced by ExcelPanesType, which sets no DefaultMemberType, so the two
                ' are linked by naming only.
                Return "excel.pane"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Pane"
            End Get
        End Property

        ''' <summary>
        ''' Builds a Result tagged "excel.pane" around o.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.parameters_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelParametersType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the Parameters collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.parameters"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Parameters"
            End Get
        End Property

        ''' <summary>
        ''' Default member name "excel.item", matching the other collection classes that override
        ''' it.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Points at ExcelParameterType.Id, currently "excel.parameter", so Parameters and
        ''' Parameter must stay a matched pair if either id is renamed.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelParameterType.Id
            End Get
        End Property

        ''' <summary>
        ''' Wraps a Parameters object; the TypeId is set after construction, so it is the last value
        ''' written to that property in this method.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.parameter_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelParameterType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single Parameter, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Read by ExcelParametersType.DefaultMemberType; changing this string changes the
                ' item type that collection reports.
                Return "excel.parameter"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Parameter"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.parameter".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Inherited test; nothing distinguishes a Parameter from other objects here.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.phonetics_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPhoneticsType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the Phonetics collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.phonetics"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Phonetics"
            End Get
        End Property

        ''' <summary>
        ''' Uses "excel.item" as the default member, like the other collections that override it.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Resolves to ExcelPhoneticType.Id, i.e. "excel.phonetic", through the property rather
        ''' than a copied literal.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelPhoneticType.Id
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped Phonetics object with "excel.phonetics".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.phonetic_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPhoneticType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single Phonetic, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Element id consumed by ExcelPhoneticsType.DefaultMemberType.
                Return "excel.phonetic"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel Phonetic"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.phonetic".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pictureformat_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPictureFormatType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PictureFormat, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Standalone id; no collection class in this file names it as its item type.
                Return "excel.pictureformat"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PictureFormat"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o and stamps "excel.pictureformat"; nothing else is set on the Result here.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Acceptance is decided by the base class alone.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotaxis_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
     Public Class ExcelPivotAxisType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PivotAxis, forwarded from Id; this class begins the pivot-table types in this
        ''' file.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' All pivot ids share the "excel.pivot" prefix, so the whole-string rule applies
                ' here as well.
                Return "excel.pivotaxis"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotAxis"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotaxis".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotcaches_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
     Public Class ExcelPivotCachesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotCaches collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' This plural class sets no DefaultMember or DefaultMemberType, so it does not
                ' link to ExcelPivotCacheType the way PivotFields links to PivotField.
                Return "excel.pivotcaches"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotCaches"
            End Get
        End Property

        ''' <summary>
        ''' Wraps a PivotCaches object under "excel.pivotcaches".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotcache_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
     Public Class ExcelPivotCacheType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotCache, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Differs from the collection id only by the trailing s.
                Return "excel.pivotcache"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotCache"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotcache".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotcell_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotCellType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PivotCell, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Standalone id; no collection class here names it as its item type.
                Return "excel.pivotcell"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotCell"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o as an "excel.pivotcell" Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Base-class test only.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class


    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotfields_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotFieldsType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotFields collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.pivotfields"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotFields"
            End Get
        End Property

        ''' <summary>
        ''' Default member "excel.item", consistent with the other collections that override it.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Resolves to ExcelPivotFieldType.Id, "excel.pivotfield"; reading the property keeps the
        ''' pair in step if that id changes.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelPivotFieldType.Id
            End Get
        End Property
        ''' <summary>
        ''' Tags the wrapped collection with "excel.pivotfields" only.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotfield_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotFieldType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotField, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Read by ExcelPivotFieldsType.DefaultMemberType; treat the two as one unit when
                ' renaming.
                Return "excel.pivotfield"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotField"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotfield".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class


    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotfilters_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotFiltersType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotFilters collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.pivotfilters"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotFilters"
            End Get
        End Property

        ''' <summary>
        ''' Default member "excel.item", as in the other overriding collections.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Resolves to ExcelPivotFilterType.Id, "excel.pivotfilter".
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelPivotFilterType.Id
            End Get
        End Property


        ''' <summary>
        ''' Wraps a PivotFilters object under "excel.pivotfilters".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotfilter_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
     Public Class ExcelPivotFilterType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotFilter, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Element id consumed by ExcelPivotFiltersType.DefaultMemberType.
                Return "excel.pivotfilter"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotFilter"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotfilter".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotformulas_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotFormulasType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotFormulas collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.pivotformulas"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotFormulas"
            End Get
        End Property

        ''' <summary>
        ''' Default member "excel.item", shared with the other overriding collections.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Resolves to ExcelPivotFormulaType.Id, "excel.pivotformula".
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelPivotFormulaType.Id
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped collection with "excel.pivotformulas".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotformula_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotFormulaType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotFormula, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Read by ExcelPivotFormulasType.DefaultMemberType.
                Return "excel.pivotformula"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotFormula"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotformula".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Inherited check only.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotitemlist_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotItemListType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PivotItemList, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Unlike ExcelPivotItemsType, this class declares no DefaultMember, so it keeps
                ' the base class's default-member behaviour.
                Return "excel.pivotitemlist"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotItemList"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o as an "excel.pivotitemlist" Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotitems_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
      Public Class ExcelPivotItemsType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotItems collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.pivotitems"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotItems"
            End Get
        End Property

        ''' <summary>
        ''' Default member "excel.item", as in the other overriding collections.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMember As String
            Get
                Return "excel.item"
            End Get
        End Property

        ''' <summary>
        ''' Resolves to ExcelPivotItemType.Id, "excel.pivotitem".
        ''' </summary>
        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                Return ExcelPivotItemType.Id
            End Get
        End Property

        ''' <summary>
        ''' Tags the wrapped collection with "excel.pivotitems".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotitem_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
  Public Class ExcelPivotItemType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotItem, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Element id read by ExcelPivotItemsType.DefaultMemberType; it is also a prefix of
                ' "excel.pivotitems" and "excel.pivotitemlist".
                Return "excel.pivotitem"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotItem"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotitem".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotlayout_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
   Public Class ExcelPivotLayoutType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PivotLayout, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Standalone id; no collection class in this file refers to it.
                Return "excel.pivotlayout"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotLayout"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o as an "excel.pivotlayout" Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Base-class test only.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotlinecells_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
 Public Class ExcelPivotLineCellsType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for PivotLineCells, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Plural in name, yet it declares no default member or member type, so it relies
                ' on the base class for both.
                Return "excel.pivotlinecells"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotLineCells"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotlinecells".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotlines_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
   Public Class ExcelPivotLinesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotLines collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Declares no DefaultMemberType, so nothing links it to ExcelPivotLineType except
                ' the shared naming.
                Return "excel.pivotlines"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotLines"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o under "excel.pivotlines".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivotline_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
  Public Class ExcelPivotLineType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotLine, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' A prefix of both "excel.pivotlines" and "excel.pivotlinecells".
                Return "excel.pivotline"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotLine"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivotline".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivottables_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
          Public Class ExcelPivotTablesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for the PivotTables collection, forwarded from Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' No DefaultMember override here, so unlike PivotFields it does not name
                ' ExcelPivotTableType.Id as its item type.
                Return "excel.pivottables"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotTables"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o under "excel.pivottables".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.pivottable_members.aspx
    ''' </summary>
    <Export(GetType(IResultType))> _
         Public Class ExcelPivotTableType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId for a single PivotTable, forwarded from Id; this is the last class in the file.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Standalone element id; no class here references it.
                Return "excel.pivottable"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Excel PivotTable"
            End Get
        End Property

        ''' <summary>
        ''' Produces a Result tagged "excel.pivottable" around o, without inspecting it.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim retVal As New Result(o)
            retVal.TypeId = Id
            Return retVal
        End Function

        ''' <summary>
        ''' Acceptance is left entirely to AbstractExcelResultType, as in every other class in this
        ''' file.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class


End Namespace
