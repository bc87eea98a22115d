' Exposes the worksheet Acos call to scripts as an MEF-exported resolver. InitializeMetadata
' declares one action with a single Double argument. When the previous step in the chain yielded a
' worksheet-function object, Execute parses the one parameter and calls Acos on that object
' late-bound. It stores the answer on the accessor as a Double result and marks the step resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'    Acos Function

'    Returns the arccosine of a number. The arccosine is the 
'    angle whose cosine is number. The returned angle is given 
'    in radians in the range 0 (zero) to Pi.


'Syntax

'Acos(Number)
'    The Acos function has the following argument:

'Number
'    Required. Double (Single). The cosine of the angle, 
'    from -1 to 1.


'Return Value

'A Double result.


<Export(GetType(IElementResolver))>
Public Class AcosResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim p As ElementResolverParameter

        action = New action_worksheetfunction_acos(0)
        ' Unlike the multi-argument financial resolvers, this single argument is declared with the
        ' Double type id rather than the generic object id.
        p = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(p)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Acos"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.acos"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "acos"
        End Get
    End Property

    Public Class action_worksheetfunction_acos
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only a worksheet-function subject is accepted, because Execute assumes the previous
            ' result's object has an Acos member.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' There is no argument-count branch here: param1 is always read and the call is always
            ' made, so resolved is set on every run that returns normally.
            Dim xo As Object = accessor.prev.result.Obj
            Dim p1 As Object = ParseAccessorParam(accessor.param1)
            ' This call is bound at run time because xo is Object, and any error it raises
            ' propagates out before result or resolved are changed.
            Dim o As Object = xo.Acos(p1)

            accessor.result = DoubleType.Result(o)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
