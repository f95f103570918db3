''' <summary>
''' Empty class; its attribute suppresses code-analysis rule CA2214, which flags constructors that
''' call overridable methods.
''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
Public Class frmControlRef

End Class
