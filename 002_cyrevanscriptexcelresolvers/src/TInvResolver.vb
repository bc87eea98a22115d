' Exposes the TInv worksheet function to scripts as a member called on a worksheet-function value.
' The Export attribute lets MEF composition discover the class as an IElementResolver.
' InitializeMetadata registers one action with two Double parameters. The engine uses that
' action's CanHandle to accept only a previous result carrying the worksheet-function type id.
' Execute then parses both arguments, calls TInv on that object and wraps the number as a Double
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' TInv Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class TInvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' Worksheetfunction as subject
        Dim aworksheetfunction_tinv As New action_worksheetfunction_tinv(ResolverActionAttributes.None)
        ' Parameters are declared in call order. Execute reads param1 for Arg1 and param2 for
        ' Arg2, so reordering these entries would mislabel the arguments.
        aworksheetfunction_tinv.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        aworksheetfunction_tinv.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _actions.Add(aworksheetfunction_tinv)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TInv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's type id without an instance; TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.tinv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tinv"
        End Get
    End Property

    Public Class action_worksheetfunction_tinv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching is by exact type id, so only a previous result tagged with the
            ' worksheet-function id is accepted.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The parsed arguments go straight into TInv; no check on their values is made here
            ' before the call.
            Dim result = subject.TInv(arg1, arg2)
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
