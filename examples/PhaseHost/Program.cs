// Example host for the phase panels: placeholder until it is written.
static class Program
{
    static void Main(string[] args) { }
}
