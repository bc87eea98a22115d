' Exposes CentimetersToPoints on the Excel application object as a script call that takes one
' argument and yields a double. InitializeMetadata builds the single action and attaches a
' DoubleType parameter descriptor named Centimeters before registering it. At run time CanHandle
' requires the previous result to be the application. Execute then parses param1, calls the method
' late-bound and wraps the value it returns.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CentimetersToPointsResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_application_centimeterstopoints As New action_application_centimeterstopoints(ResolverActionAttributes.None)
        ' This descriptor documents the argument. Execute reads the argument by position from
        ' param1, not by this name.
        Dim action_application_centimeterstopoints_par_Centimeters As New ElementResolverParameter("Centimeters", DoubleType.Id, False)
        action_application_centimeterstopoints.Add(action_application_centimeterstopoints_par_Centimeters)

        _actions.Add(action_application_centimeterstopoints)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CentimetersToPoints"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.centimeterstopoints"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centimeterstopoints"
        End Get
    End Property

    'application.CentimetersToPoints -> DoubleType 
    Public class action_application_centimeterstopoints
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Calls that follow any other type are turned down here, so Execute can assume obj is
            ' the application.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
            Dim obj As Object = .prev.result.Obj                

            ' Before the call, param1 is turned into a plain value by
            ' ScriptUtils.ParseAccessorParam. No parameter count is checked first.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(.param1)

            ' The method is looked up by name at run time and called with p1 as its only argument.
            Dim av As Object = obj.CentimetersToPoints(p1)

            ' Unlike the property resolvers, the result is the returned number rather than the
            ' application, so the chain continues on a DoubleType.
            .result = DoubleType.Result(av)
            .resolved = True
            
            Return .result
            End With

        End Function
    End Class

End Class
