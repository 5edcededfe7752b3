/*
 * Declares an empty public class in the pdcomp namespace, with no members.
 */
namespace pdcomp
{
    public class PD_SCPIP_SHMEM
    {
    }
}
