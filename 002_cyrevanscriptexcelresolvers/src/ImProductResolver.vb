' Describes an Excel script element named ImProduct and exports it through MEF under the
' IElementResolver contract, so a composition container can find it. Its metadata is one nested
' action that takes an Excel worksheet function element and yields a string. InitializeMetadata
' builds that action with thirty positional parameters and adds it to the inherited _actions
' collection. The overridden properties give the name, type ids and image key that identify the
' resolver. The action decides whether it applies only from the result type of the previous
' accessor step.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ImProductResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Overrides a hook of AbstractExcelResolver to fill the inherited _actions collection; the
   ''' action is not part of the resolver's metadata until this runs.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()

      ' No special attributes are requested; the action's constructor fixes its name and its
      ' subject and result types.
      Dim a1 = New action_worksheetfunction_improduct(ResolverActionAttributes.None)
      ' Parameters are added in order from Arg1 to Arg30, each typed ObjectType.Id with the flag
      ' False, so each parameter's position in the action matches its numeric suffix. Keep that
      ' numbering contiguous when adding or removing one.
      Dim param_1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)

      a1.Add(param_1)
      Dim param_2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)

      a1.Add(param_2)
      Dim param_3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)

      a1.Add(param_3)
      Dim param_4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)

      a1.Add(param_4)
      Dim param_5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)

      a1.Add(param_5)
      Dim param_6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)

      a1.Add(param_6)
      Dim param_7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)

      a1.Add(param_7)
      Dim param_8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)

      a1.Add(param_8)
      Dim param_9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)

      a1.Add(param_9)
      Dim param_10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)

      a1.Add(param_10)
      Dim param_11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)

      a1.Add(param_11)
      Dim param_12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)

      a1.Add(param_12)
      Dim param_13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)

      a1.Add(param_13)
      Dim param_14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)

      a1.Add(param_14)
      Dim param_15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)

      a1.Add(param_15)
      Dim param_16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)

      a1.Add(param_16)
      Dim param_17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)

      a1.Add(param_17)
      Dim param_18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)

      a1.Add(param_18)
      Dim param_19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)

      a1.Add(param_19)
      Dim param_20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)

      a1.Add(param_20)
      Dim param_21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)

      a1.Add(param_21)
      Dim param_22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)

      a1.Add(param_22)
      Dim param_23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)

      a1.Add(param_23)
      Dim param_24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)

      a1.Add(param_24)
      Dim param_25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)

      a1.Add(param_25)
      Dim param_26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)

      a1.Add(param_26)
      Dim param_27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)

      a1.Add(param_27)
      Dim param_28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)

      a1.Add(param_28)
      Dim param_29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)

      a1.Add(param_29)
      Dim param_30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)

      a1.Add(param_30)
      ' The finished action, with all thirty parameters attached, is the only action this method
      ' adds.
      _actions.Add(a1)
   End Sub

   ''' <summary>
   ''' Display name; it differs from Id, which is the lowercase key with the excel prefix.
   ''' </summary>
   Public Overrides ReadOnly Property Name() As String
      Get
         Return "ImProduct"
      End Get
   End Property

   ''' <summary>
   ''' Matches the subject type passed to the action's base constructor, so the resolver and its
   ''' action agree on the element they act on.
   ''' </summary>
   Public Overrides ReadOnly Property SubjectTypeIds() As String
      Get
         Return ExcelWorksheetFunctionType.Id
      End Get
   End Property

   ''' <summary>
   ''' Matches the action's result type, StringType.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds() As String
      Get
         Return StringType.Id
      End Get
   End Property

   ''' <summary>
   ''' Shared so the identifier can be read without an instance; TypeId returns this value to meet
   ''' the instance contract.
   ''' </summary>
   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.improduct"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   ''' <summary>
   ''' Key used to look up this resolver's image.
   ''' </summary>
   Public Overrides ReadOnly Property ImageKeys() As String
      Get
         Return "improduct"
      End Get
   End Property

   Partial Public Class action_worksheetfunction_improduct
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         ' Passes the action name "worksheetfunction" and repeats the resolver's subject and
         ' result type ids.
         MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
      End Sub

      ''' <summary>
      ''' Ignores resolver, scope and context and checks only the accessor's previous step. If that
      ''' step produced a worksheet function element, the action applies; any other result type,
      ''' such as a string, returns False. accessor.prev is dereferenced without a check, so it must
      ''' not be Nothing.
      ''' </summary>
      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

         If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True

         Return False
      End Function
   End Class
End Class
