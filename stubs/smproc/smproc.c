/* Stand-in for CopyMinder's licence library (smproc.dll / smproc64.dll), which these machines
   lack. It holds only the two functions SceneMax calls, and both always refuse with 88: this build
   has not been protected by CopyMinder.exe. */
int CM_CheckProtection(int options) { return 88; }
int CM_GetExpiryDate(int *expiry) { return 88; }
