' Defines script element resolvers that read source-related properties on the object produced by
' the previous step of an element chain, and for some subject types also write them. Each resolver
' is exported through MEF as an IElementResolver. In InitializeMetadata it registers nested
' actions, one per subject type it supports, and it advertises those subject types and its result
' types as comma-joined id strings. An action's CanHandle compares the type id of
' accessor.prev.result with the action's own subject type. Its Execute then fills accessor.result,
' sets accessor.resolved and returns that result. A write keeps the previous result, so the chain
' stays on the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute makes the class discoverable by a MEF composition container under the
''' IElementResolver contract, so nothing has to construct it explicitly.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceDataResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per supported subject type, each given 0 as its attributes. Each action
    ''' tests a different subject type id in CanHandle, so the subject type alone picks which action
    ''' applies.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_odbcconnection_sourcedata(0))
        _actions.Add(New action_pivotcache_sourcedata(0))
        _actions.Add(New action_pivottable_sourcedata(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceData"
        End Get
    End Property

    ''' <summary>
    ''' Must stay in step with the actions registered above. The three ids are joined with "," and
    ''' no spaces, in the order ODBC connection, pivot cache, pivot table, matching the registration
    ''' order.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelODBCConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Only ObjectType.Id: every read here wraps the property value with ObjectType.Result. A write
    ''' does not produce a new type, because it hands back the previous result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shadows hides the base class's shared Id, so SourceDataResolver.Id gives this resolver's own
    ''' key while TypeId exposes the same key through an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.sourcedata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sourcedata"
        End Get
    End Property

    ''' <summary>
    ''' Handles SourceData on ODBC connection objects. The base constructor receives the action
    ''' label, the attributes, the subject type id the action accepts and the result type id it
    ''' produces.
    ''' </summary>
    Public Class action_odbcconnection_sourcedata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ObjectType.Id)
        End Sub


        ''' <summary>
        ''' True only when the element just before this one resolved to an ODBC connection. Any
        ''' other type id falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Assignment path: the incoming value is taken from AnyVal and passed through
            ' ScriptUtils.UndoubleQuotes before it is stored on the connection.
            If accessor.isSettingValue Then
                Dim sval As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim odbcconnection = accessor.prev.result.Obj
                odbcconnection.SourceData = sval
                ' Reusing the previous result leaves the chain pointing at the connection object
                ' rather than at the assigned string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the raw SourceData value is wrapped untyped by ObjectType.Result,
                ' with no string conversion, so it passes on in whatever type the object returns.
                Dim odbcconnection = accessor.prev.result.Obj
                Dim val = odbcconnection.SourceData
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result before this point, so the returned object and
            ' accessor.result are the same.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/write pattern as the ODBC connection action, applied to pivot cache objects.
    ''' </summary>
    Public Class action_pivotcache_sourcedata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is read from AnyVal, as in the other SourceData writes,
                ' rather than from StrVal.
                Dim sval As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim pivotcache = accessor.prev.result.Obj
                pivotcache.SourceData = sval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivotcache = accessor.prev.result.Obj
                Dim val = pivotcache.SourceData
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/write pattern again, applied to pivot table objects. All three SourceData actions
    ''' differ only in the subject type they accept.
    ''' </summary>
    Public Class action_pivottable_sourcedata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim sval As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim pivottable = accessor.prev.result.Obj
                pivottable.SourceData = sval
                ' As in the other setters, the chain continues on the pivot table itself after the
                ' assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivottable = accessor.prev.result.Obj
                Dim val = pivottable.SourceData
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Resolves SourceName for five subject types with mixed result types. The OLE object and OLE
''' objects actions accept assignment. The calculated member, pivot field and pivot item actions
''' only read.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceNameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Five actions, each checking a different subject type id. The pivot item action is the one
    ''' that produces an ObjectType result instead of a StringType result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_calculatedmember_sourcename(0))
        _actions.Add(New action_oleobject_sourcename(0))
        _actions.Add(New action_oleobjects_sourcename(0))
        _actions.Add(New action_pivotfield_sourcename(0))
        _actions.Add(New action_pivotitem_sourcename(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists the five subject ids joined by commas, in the same order as the actions
            ' registered above.
            Return ExcelCalculatedMemberType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both ids are needed. For example, a previous result of ExcelOLEObjectType yields
            ' StringType.Result, while ExcelPivotItemType yields ObjectType.Result, so this
            ' resolver can produce either type.
            Return StringType.Id & "," & ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shadows the base Id so each resolver class carries its own key. TypeId below returns it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.sourcename"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sourcename"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action for calculated members. Its declared result type is StringType.Id.
    ''' </summary>
    Public Class action_calculatedmember_sourcename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only reads: isSettingValue is not consulted, so the property is read whether or not a
        ''' value accompanies the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim calculatedmember = accessor.prev.result.Obj
            Dim val = calculatedmember.SourceName
            ' CStr converts whatever SourceName returns into a String before it is wrapped,
            ' matching the StringType.Id declared in the constructor.
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read/write SourceName for a single OLE object, producing a string on read.
    ''' </summary>
    Public Class action_oleobject_sourcename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the SourceData setters, this takes StrVal rather than AnyVal from the
                ' incoming value before passing it through ScriptUtils.UndoubleQuotes.
                Dim sval As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim oleobject = accessor.prev.result.Obj
                oleobject.SourceName = sval
                ' After assignment the chain continues on the OLE object, not on the string just
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oleobject = accessor.prev.result.Obj
                Dim val = oleobject.SourceName
                ' Read path converts with CStr so the result matches the declared StringType.Id.
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/write pattern as the single OLE object action, applied to the OLE objects
    ''' collection type.
    ''' </summary>
    Public Class action_oleobjects_sourcename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Uses StrVal, as the single OLE object setter does.
                Dim sval As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim oleobjects = accessor.prev.result.Obj
                oleobjects.SourceName = sval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oleobjects = accessor.prev.result.Obj
                Dim val = oleobjects.SourceName
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for pivot fields, producing a string.
    ''' </summary>
    Public Class action_pivotfield_sourcename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is not consulted here, so this action always reads.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim pivotfield = accessor.prev.result.Obj
            Dim val = pivotfield.SourceName
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Declares ObjectType.Id as its result, which is why the resolver's ResultTypeIds includes
    ''' ObjectType.Id alongside StringType.Id.
    ''' </summary>
    Public Class action_pivotitem_sourcename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads only. The value is wrapped untyped, without CStr, so it keeps whatever type the
        ''' pivot item returns.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim pivotitem = accessor.prev.result.Obj
            Dim val = pivotitem.SourceName
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Single-action resolver for SourceNameStandard on pivot items. Its subject and result lists each
''' hold one id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceNameStandardResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action, so SubjectTypeIds and ResultTypeIds below carry no comma-separated
        ' list.
        _actions.Add(New action_pivotitem_sourcenamestandard(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceNameStandard"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject type as the pivot item action in SourceNameResolver. The two resolvers
            ' are told apart by Name and Id, not by subject type.
            Return ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.sourcenamestandard"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sourcenamestandard"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action whose result is a string, unlike the pivot item action of
    ''' SourceNameResolver, which yields an untyped object.
    ''' </summary>
    Public Class action_pivotitem_sourcenamestandard
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is not consulted, so every call reads SourceNameStandard and converts it
        ''' with CStr.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim pivotitem = accessor.prev.result.Obj
            Dim val = pivotitem.SourceNameStandard
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Derives from AbstractExcelCollectionResolver, unlike the other resolvers in this file, which
''' derive from AbstractExcelResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceRangeResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action for parameter subjects, producing a range result.
        _actions.Add(New action_parameter_sourcerange(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelParameterType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result is a range type rather than a string or untyped object, matching the
    ''' ExcelRangeType.Result wrapping in the action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.sourcerange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sourcerange"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action that follows a parameter to its SourceRange.
    ''' </summary>
    Public Class action_parameter_sourcerange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameter", attributes, ExcelParameterType.Id, ExcelRangeType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelParameterType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads only. Wrapping with ExcelRangeType.Result tags the value with the range type id,
        ''' so later steps whose CanHandle checks for a range type can accept it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim parameter = accessor.prev.result.Obj
            Dim val = parameter.SourceRange
            accessor.result = ExcelRangeType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Resolves Source for publish objects and watches. The two actions produce different result types,
''' as the ResultTypeIds list reflects.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two actions with distinct subject types. The publish object action yields a string and
        ' the watch action yields an untyped object.
        _actions.Add(New action_publishobject_source(0))
        _actions.Add(New action_watch_source(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Source"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Ids for the two subject types, joined in registration order: the publish object id,
            ' a comma, then the watch id.
            Return ExcelPublishObjectType.Id & "," & ExcelWatchType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both ids because of the split described for the actions above. Dropping either would
            ' misstate what one of them returns.
            Return StringType.Id & "," & ObjectType.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.source"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "source"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action for publish objects with a string result.
    ''' </summary>
    Public Class action_publishobject_source
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is not consulted, so this always reads. The value is converted with CStr
        ''' to match the declared StringType.Id.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim publishobject = accessor.prev.result.Obj
            Dim val = publishobject.Source
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for watches. The declared result is ObjectType.Id, so the value is not
    ''' converted.
    ''' </summary>
    Public Class action_watch_source
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("watch", attributes, ExcelWatchType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWatchType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads only. The Source value is wrapped untyped with ObjectType.Result and passed on as
        ''' the watch returned it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim watch = accessor.prev.result.Obj
            Dim val = watch.Source
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
