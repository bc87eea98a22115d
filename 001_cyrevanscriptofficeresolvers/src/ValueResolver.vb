' Provides a script element named Value that reads or writes the Value member of document-property
' and meta-property objects, and reads it from ODSO column objects. The class is exported through
' MEF as an IElementResolver, and InitializeMetadata registers one nested action per subject type
' in _actions. Each action's CanHandle accepts an accessor only when the previous step's result
' carries that action's subject type id. Execute then stores a result on the accessor and marks it
' resolved so the chain can continue from it. A write goes through the previous result, so the
' chain gets back the same object rather than the value written.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script

''' <summary>
''' The MEF export lets a composition container find this resolver through the IElementResolver
''' contract together with the other resolvers.
''' </summary>
<ExportAttribute(GetType(IElementResolver))> _
Public Class ValueResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Handles Value when the previous step produced a document-property object, reading or
    ''' assigning its Value member.
    ''' </summary>
    Public Class action_documentproperty_value
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id given here must match the id CanHandle tests, and ObjectType
            ' must match the wrapper Execute uses for a read.
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Dispatch rests only on the type id of the previous link in the accessor chain; scope
            ' and context are not consulted, so prev must already hold a result when this runs.
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The incoming value passes through ScriptUtils.UndoubleQuotes, and the resulting
                ' String is what the wrapped object's Value receives.
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Value = undoubleQutoed
                ' After a write the result is the property object itself, not the value written,
                ' so a following step still sees the documentproperty type id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Value
                ' A read wraps whatever Value returns as an ObjectType result without converting
                ' it.
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read and write logic as the document-property action, chosen when the previous result
    ''' carries the OfficeMetaPropertyType id.
    ''' </summary>
    Public Class action_metaproperty_value
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Value = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Value
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Read-only counterpart for ODSO columns, whose value comes back typed as a string.
    ''' </summary>
    Public Class action_odsocolumn_value
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeODSOColumnType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object


            ' There is no write branch here: whether or not the accessor is setting a value, Value
            ' is read and wrapped as a StringType result.
            Dim val = accessor.prev.result.Obj.Value
            accessor.result = StringType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the three subject type ids, one for each action registered in
    ''' InitializeMetadata, and kept in step with them.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeDocumentPropertyType.Id + "," + _
                   OfficeMetaPropertyType.Id + "," + _
                   OfficeODSOColumnType.Id
        End Get
    End Property

    ''' <summary>
    ''' Union of the result types the actions produce: ObjectType from the two property actions and
    ''' StringType from the column action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id + "," + _
                   StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Id with this resolver's own key; TypeId returns the same value, so shared
    ''' and instance lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.value"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "value"
        End Get
    End Property

    ''' <summary>
    ''' Each action is created with no attributes; because their CanHandle tests compare against
    ''' distinct type ids, at most one of them matches a given accessor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_documentproperty_value = New action_documentproperty_value(ResolverActionAttributes.None)
        _actions.Add(action_documentproperty_value)

        Dim action_metaproperty_value = New action_metaproperty_value(ResolverActionAttributes.None)
        _actions.Add(action_metaproperty_value)

        Dim action_odsocolumn_value = New action_odsocolumn_value(ResolverActionAttributes.None)
        _actions.Add(action_odsocolumn_value)

    End Sub

End Class
