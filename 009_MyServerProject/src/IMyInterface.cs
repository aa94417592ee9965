/*
 * Declares a contract of two parameterless methods that return nothing.
 */
namespace MyServerProject
{
    public interface IMyInterface
    {
        void Method1();
        void Method2();
    }
}
