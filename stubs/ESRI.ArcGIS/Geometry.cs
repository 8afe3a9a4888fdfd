// Stand-in for the host GIS program's Geometry object library, which can't be had here.
namespace ESRI.ArcGIS.Geometry
{
    public enum esriGeometryType
    {
        esriGeometryNull = 0,
        esriGeometryPoint = 1,
        esriGeometryMultipoint = 2,
        esriGeometryPolyline = 3,
        esriGeometryPolygon = 4
    }

    public interface ISpatialReference
    {
    }

    public interface IGeometry
    {
        IEnvelope Envelope { get; }
    }

    public interface IEnvelope : IGeometry
    {
        double XMin { get; set; }
        double YMin { get; set; }
        double XMax { get; set; }
        double YMax { get; set; }
    }

    public class Envelope : IEnvelope
    {
        public double XMin { get; set; }
        public double YMin { get; set; }
        public double XMax { get; set; }
        public double YMax { get; set; }
        /// <summary>
        /// Returns this same envelope, where the host returns a new copy of it.
        /// </summary>
        IEnvelope IGeometry.Envelope { get { return this; } }
    }

    public class EnvelopeClass : Envelope
    {
    }
}
