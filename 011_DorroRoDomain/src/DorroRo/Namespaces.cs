// Namespaces the domain files name in their using directives; none of their types is used.
namespace DorroRo.Framework { }
namespace DorroRo.Exception { }
namespace DorroRo.Internal { }
namespace DorroRo.Core { }
namespace DorroRo.Common.Helpers { }
