// Stands in for namespaces of the VintaSoft Imaging SDK that 061's forms import (using directives) but
// call nothing from: each holds only this marker, so the imports resolve.
namespace Vintasoft.Imaging.UI.Printing.WinForms { internal static class NamespaceMarker { } }
namespace Vintasoft.Imaging.ImageProcessing.Filters { internal static class NamespaceMarker { } }
namespace Vintasoft.Imaging.Filters { internal static class NamespaceMarker { } }
namespace Vintasoft.Imaging.Collections.Concurrent { internal static class NamespaceMarker { } }
