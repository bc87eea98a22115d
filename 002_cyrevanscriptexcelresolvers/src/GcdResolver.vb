' Declares, for MEF discovery as an IElementResolver, a "Gcd" operation that takes an Excel
' worksheet function type as its subject and yields a double. InitializeMetadata builds one
' action, gives it thirty parameters and appends it to the inherited _actions collection. The
' nested action class then decides, per element, whether it applies by checking the type id of the
' previous result in the accessor chain. The identity properties all return constant strings.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class GcdResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with no attributes and only serves here as a container for the
        ' parameter list built below.
        Dim o As New action_worksheetfunction_gcd(Nothing)
        With o
            ' Parameters are added in order, Arg1 through Arg30, each with the same type id and
            ' the same False flag, so only the names differ.
            .Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))
        End With
        ' The action takes part in resolution only after it is added to the inherited _actions
        ' collection.
        _actions.Add(o)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Gcd"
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
    ''' The shared Id can be read without an instance, and TypeId returns the same value, so the
    ''' type-level and instance-level ids always match.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.gcd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gcd"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_gcd
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor gets the action name plus the same subject and result type ids
            ' the resolver reports, so the action and its resolver agree on input and output
            ' types.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared, and resolver, scope and context are
            ' unused. If accessor.prev or its result is Nothing, this line throws instead of
            ' returning False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Class
