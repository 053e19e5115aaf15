namespace JalreNix
{
    /// <summary>
    /// Settings the web-service clients share. tiempoespera is the RestClient timeout in
    /// milliseconds; 0 leaves RestSharp's own default.
    /// </summary>
    public static class Configuracion
    {
        public static int tiempoespera;
    }
}
