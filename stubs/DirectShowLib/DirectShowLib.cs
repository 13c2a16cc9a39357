// Stand-in for the DirectShowLib library (DirectShow COM interop, Windows only, not served by any
// registry). It holds only the namespace that MediaType.cs names in its using line.
namespace DirectShowLib
{
}
