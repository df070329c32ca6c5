Partial Public Class JGenerico
    Inherits MilaLia.Core.Web.FormBase


End Class
