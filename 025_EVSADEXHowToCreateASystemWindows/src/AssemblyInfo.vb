Option Strict On

Public Class AssemblyInfo

  Private myType As Type

  ' Access class in which the AssemblyInfo helper class
  ' resides so all the attribute information you need
  ' is easily obtained.
  Public Sub New()
    myType = GetType(frmMain)
  End Sub

  Public ReadOnly Property AsmName() As String
    Get
      Return (myType.Assembly.GetName.Name.ToString)
    End Get
  End Property

  Public ReadOnly Property AsmFQName() As String
    Get
      Return (myType.Assembly.GetName.FullName.ToString)
    End Get
  End Property

  Public ReadOnly Property CodeBase() As String
    Get
      Return (myType.Assembly.CodeBase)
    End Get
  End Property

  Public ReadOnly Property Copyright() As String
    Get
      Dim attrType As Type = _
          GetType(System.Reflection.AssemblyCopyrightAttribute)
      Dim attr As System.Reflection.AssemblyCopyrightAttribute
      Dim objAttributes() As Object
      objAttributes = myType.Assembly.GetCustomAttributes( _
          attrType, False)
      attr = CType(objAttributes(0), _
          System.Reflection.AssemblyCopyrightAttribute)
      Return (attr.Copyright)
    End Get
  End Property

  Public ReadOnly Property Company() As String
    Get
      Dim attrType As Type = _
          GetType(System.Reflection.AssemblyCompanyAttribute)
      Dim attr As System.Reflection.AssemblyCompanyAttribute
      Dim objAttributes() As Object
      objAttributes = myType.Assembly.GetCustomAttributes( _
          attrType, False)
      attr = CType(objAttributes(0), _
          System.Reflection.AssemblyCompanyAttribute)
      Return (attr.Company)
    End Get
  End Property

  Public ReadOnly Property Description() As String
    Get
      Dim attrType As Type = _
          GetType(System.Reflection.AssemblyDescriptionAttribute)
      Dim attr As System.Reflection.AssemblyDescriptionAttribute
      Dim objAttributes() As Object
      objAttributes = myType.Assembly.GetCustomAttributes( _
          attrType, False)
      attr = CType(objAttributes(0), _
          System.Reflection.AssemblyDescriptionAttribute)
      Return (attr.Description)
    End Get
  End Property

  Public ReadOnly Property Product() As String
    Get
      Dim attrType As Type = _
          GetType(System.Reflection.AssemblyProductAttribute)
      Dim attr As System.Reflection.AssemblyProductAttribute
      Dim objAttributes() As Object
      objAttributes = myType.Assembly.GetCustomAttributes( _
          attrType, False)
      attr = CType(objAttributes(0), _
          System.Reflection.AssemblyProductAttribute)
      Return (attr.Product)
    End Get
  End Property

  Public ReadOnly Property Title() As String
    Get
      Dim attrType As Type = _
          GetType(System.Reflection.AssemblyTitleAttribute)
      Dim objAttributes() As Object
      objAttributes = myType.Assembly.GetCustomAttributes( _
          attrType, False)
      Dim attr As _
          System.Reflection.AssemblyTitleAttribute = _
          CType(objAttributes(0), _
          System.Reflection.AssemblyTitleAttribute)
      Return (attr.Title)
    End Get
  End Property

  Public ReadOnly Property Version() As String
    Get
      Return (myType.Assembly.GetName.Version.ToString)
    End Get
  End Property
End Class
