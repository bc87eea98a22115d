' Exposes SubscribeTo on an Excel range as a method call rather than a property. The action is
' registered with two parameters, Edition and Format. Execute picks a call form by how many
' arguments the script supplied, parses each argument and passes it directly to the range's
' SubscribeTo. Whatever that call returns becomes an ObjectType result.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubscribeToResolver : Inherits AbstractExcelResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    Protected Overrides Sub InitializeMetadata() 
        
        ' action range
        Dim action_range As New action_range_subscribeto(ResolverActionAttributes.None)
        ' The declared parameters describe the call signature: Edition as a string and Format as
        ' an XlSubscribeToFormat value.
        Dim param_action_range_0 As New ElementResolverParameter("Edition", StringType.Id, False)
        action_range.Add(param_action_range_0)
        Dim param_action_range_1 As New ElementResolverParameter("Format", ExcelXlSubscribeToFormatType.Id, False)
        action_range.Add(param_action_range_1)
        _actions.Add(action_range)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "SubscribeTo"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subscribeto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subscribeto"
        End Get
    End Property

#Region "Actions"

    Public Class action_range_subscribeto : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Has1Params is tested first. With one argument only Edition is passed; with two, both
        ''' Edition and Format are passed. With any other count neither branch runs, so
        ''' accessor.result is returned as it stood and resolved is not set here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has1Params) Then
                'action range(edition as String)
                Dim range = accessor.prev.result.Obj
                ' ParseAccessorParam converts the raw script argument. The trailing note records
                ' the expected type, but no conversion to that type is made here.
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1) '' As String
                Dim obj = range.SubscribeTo(p0)

                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf (accessor.Has2Params) Then
                'action range(edition as String, format as XlSubscribeToFormat)
                Dim range = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1) '' As String
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2) '' As XlSubscribeToFormat
                ' Arguments map by position: param1 goes to Edition and param2 goes to Format,
                ' matching the registered parameter order.
                Dim obj = range.SubscribeTo(p0, p1)

                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
