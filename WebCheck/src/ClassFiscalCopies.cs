// The copies of ClassFiscal that the programs name: WebCheck0 for the data viewer, WebCheck1 to
// WebCheck3 for the pools W1 to W3, each with its own instance state.
namespace WebCheck0 { public class ClassFiscal : WebCheck.ClassFiscal { } }
namespace WebCheck1 { public class ClassFiscal : WebCheck.ClassFiscal { } }
namespace WebCheck2 { public class ClassFiscal : WebCheck.ClassFiscal { } }
namespace WebCheck3 { public class ClassFiscal : WebCheck.ClassFiscal { } }
