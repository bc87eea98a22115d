' Exposes the Pi worksheet function to scripts. When the previous element in an access chain
' resolved to an Excel worksheet-function object, the one action reads that object's Pi member
' late-bound and wraps the value as a script double. The resolver class holds the metadata (name,
' subject and result type ids, image key) and registers the action in InitializeMetadata. The
' nested action tests the type in CanHandle and does the lookup in Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PiResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_worksheetfunction_pi(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Pi"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pi"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pi"
        End Get
    End Property

    Public Class action_worksheetfunction_pi
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only the type id of the preceding result is compared, so this assumes accessor.prev
            ' and its result are already set.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Execute never looks at isSettingValue, so this action only reads and never assigns.
            Dim obj1 As Object = accessor.prev.result.Obj
            ' This is a late-bound call resolved at run time on the host object, and any error it
            ' raises propagates out before resolved is set.
            Dim val As Object = obj1.Pi
            accessor.result = cyrevan.script.common.DoubleType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
